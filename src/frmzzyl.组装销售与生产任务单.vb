' Turns an assembly preview into business documents. Zz_Xs reads component rows from DGVkcyl and
' finished products with a 数量 from DGVCP, and checks the operator's save rights. It then opens and
' saves one material-issue form for each component warehouse, one production-receipt form for the
' products and, for 销售, a sales-outbound form, gathering the text each save returns into a
' summary. creat_scrwd, run from btncreat_scrwd, uses New_Doc_Tool and Select_Sp_Proc to fill the
' select_cpbh field, then opens an unsaved production-task form. Both paths pass rows to the
' target forms through Class_MyInData and 导入增加行, and both leave out any code that is also a
' finished product in DGVCP.
Imports lanrinia.MyProg
Partial Public Class frmzzyl
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ywlx is compared with 组装 and 销售. Any value other than 组装 gets the sales wording in the
    ''' summary, but only 销售 adds the sales permission check and the sales-outbound form.
    ''' </summary>
    Private Sub Zz_Xs(ByVal Ywlx As String)
        '第一种情况:如果是销售,这就是组装产品并销售的情况,此时操作员如果没有
        '           销售单的话权限,将提示,不执行组装和销售命令 

        '第二种情况:如果是组装,那么操作员如果没有生产入库单的权限,将提示,
        '           不执行组装命令
        '进行整单拆分和组装

        If Me.DGVkcyl.Rows.Count = 0 Or Me.DGVCP.Rows.Count = 0 Then
            ' Both grids must hold rows from a preview, so nothing is checked or created before
            ' that.
            MessageBox.Show("请先进行预览！")
            Exit Sub
        End If

        ' Each document kind needs at least one of its two save rights, pending-review or formal.
        ' Lacking both stops the method before any dialog or form opens.
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("领料出库单_存为待审核单", False, "") And Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("领料出库单_存为正式单", False, "") Then
            MsgBox("权限不够:您没有领料单【保存为待审核单、正式单】的权限！")
            Exit Sub
        End If

        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("生产入库单_存为待审核单", False, "") And Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("生产入库单_存为正式单", False, "") Then
            MsgBox("权限不够:您没有生产入库单【保存为待审核单、正式单】的权限！")
            Exit Sub
        End If

        If Ywlx = "销售" Then
            If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("销售出库单_存为待审核单", False, "") And Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("销售出库单_存为正式单", False, "") Then
                MsgBox("权限不够:您没有销售出库单【保存为待审核单、正式单】的权限！")
                Exit Sub
            End If
        End If

        ' The dialog supplies the save-mode options, the receiving warehouse cmbck and the
        ' customer Uc_kh1. These are read after it closes, so frm is used until the end of the
        ' method.
        Dim frm As New lanrinia.frmzzyl_select_kh_ck(Ywlx)
        '如果不选择要作组装的客户.将不执行组装命令
        If frm.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        Dim MS As String = ""
        If Ywlx = "组装" Then
            MS = "组装产品操作完成,单据已保存."
        Else
            MS = "组装产品并销售出库操作完成,单据已保存."
        End If


        ' If neither save option is checked, no mode text is added and the final message is never
        ' shown.
        MS = MS & vbCrLf & vbCrLf & "保存方式:" & vbCrLf & Space(6)
        If frm.optsave_dsh.Checked = True Then
            MS = MS & "【待审核单】"
        End If

        If frm.optsave_sh.Checked = True Then
            MS = MS & "【已审核单】"
        End If


        MS = MS & vbCrLf & vbCrLf & "领料出库单："

        ' cb12 collects the warehouse names of visible component rows, and lngn holds its upper
        ' bound, or -1 while it is empty. A blank name stops everything and puts the cursor in
        ' that cell.
        Dim cb12() As String = Nothing, lngn As Integer = -1
        For Each DGVR As DataGridViewRow In Me.DGVkcyl.Rows
            If DGVR.Visible = False Then Continue For
            If DGVR.Cells("进出仓库名称").Value.ToString = "" Then
                MessageBox.Show("第 " & (DGVR.Index + 1).ToString & " 行的进出仓库名称还没有选择！")
                Me.DGVkcyl.CurrentCell = DGVR.Cells("进出仓库名称")

                Me.DGVkcyl.Focus()
                Exit Sub
            End If
            ' A name is appended only when Check_arr_samp_strval returns False for it. Each append
            ' grows the array by one with ReDim Preserve.
            If Check_arr_samp_strval(cb12, DGVR.Cells("进出仓库名称").Value.ToString) = False Then
                lngn = lngn + 1
                ReDim Preserve cb12(0 To lngn)
                cb12(lngn) = DGVR.Cells("进出仓库名称").Value.ToString
            End If
        Next
        Dim cb1() As String = Nothing
        Dim cb2() As Decimal = Nothing
        Dim lngn1 As Integer = -1
        ' cb1 and cb2 are parallel arrays of product code and quantity, and the same index always
        ' refers to the same product.
        For Each DGVR As DataGridViewRow In Me.DGVCP.Rows
            ' Rows whose 数量 is blank, not numeric or zero produce no product line.
            If IsNumeric(DGVR.Cells("数量").Value) = False Then Continue For
            If CDec(DGVR.Cells("数量").Value) = 0 Then Continue For
            lngn1 = lngn1 + 1
            ReDim Preserve cb1(0 To lngn1)
            ReDim Preserve cb2(0 To lngn1)
            cb1(lngn1) = DGVR.Cells("产品编号").Value
            cb2(lngn1) = CDec(DGVR.Cells("数量").Value)
        Next
        ' cb1 is still Nothing when no row passed the checks above.
        If IsNothing(cb1) Then
            MessageBox.Show("没有产品可以生成单据【数量为零或是没有选取产品】!")
            Exit Sub
        End If


        Dim CF_ToolMod_Frm As New Class_MyInData
        ' One material-issue document is built for each warehouse, in the order the warehouses
        ' first appear in the grid.
        For I1 = 0 To lngn
            Dim cb11() As String = Nothing
            Dim cb21() As Decimal = Nothing
            lngn1 = -1
            ' This pass visits hidden rows too. They are matched only by warehouse name, so a
            ' hidden row in a listed warehouse still contributes.
            For Each DGVR As DataGridViewRow In Me.DGVkcyl.Rows
                If DGVR.Cells("进出仓库名称").Value.ToString <> cb12(I1) Then Continue For
                Dim Send_CPSL As Decimal = 0
                ' The quantity sent is the smaller of (组装可用 + 欠缺量) and 本次需求. For example, 3 + 2 =
                ' 5 against a need of 4 sends 4. Against a need of 6 it sends 5.
                If CDec(OC_DbFiledVal_Ret_DecimalVal(DGVR.Cells("组装可用").Value) + OC_DbFiledVal_Ret_DecimalVal(DGVR.Cells("欠缺量").Value)) > OC_DbFiledVal_Ret_DecimalVal(DGVR.Cells("本次需求").Value) Then
                    Send_CPSL = OC_DbFiledVal_Ret_DecimalVal(DGVR.Cells("本次需求").Value)
                Else
                    Send_CPSL = CDec(OC_DbFiledVal_Ret_DecimalVal(DGVR.Cells("组装可用").Value) + OC_DbFiledVal_Ret_DecimalVal(DGVR.Cells("欠缺量").Value))
                End If
                If Send_CPSL = 0 Then Continue For
                ' The jump to label 1 works as a continue. Any component whose code is also a
                ' finished product in cb1 is left out of the issue document.
                For I2 As Integer = 0 To cb1.GetUpperBound(0)
                    If cb1(I2) = DGVR.Cells("产品编号").Value Then GoTo 1
                Next
                lngn1 = lngn1 + 1
                ReDim Preserve cb11(0 To lngn1)
                ReDim Preserve cb21(0 To lngn1)
                cb11(lngn1) = DGVR.Cells("产品编号").Value
                cb21(lngn1) = Send_CPSL
1:
            Next
            ' A warehouse whose rows all give zero, or are all finished products, produces no
            ' document and no summary line.
            If lngn1 > -1 Then
                CF_ToolMod_Frm = New Class_MyInData
                CF_ToolMod_Frm.IN_spbh = cb11
                CF_ToolMod_Frm.IN_SL = cb21
                ' IN_Rec_num receives the upper bound, not the count, so a one-row list passes 0.
                ' IN_Sou_Text receives the same code array as IN_spbh.
                CF_ToolMod_Frm.IN_Rec_num = cb11.GetUpperBound(0)
                CF_ToolMod_Frm.IN_Sou_Text = cb11

                ' The form is shown before its warehouse is set and its rows are imported, so the
                ' imported rows go into a visible form.
                Dim chInfo_frm0 As New lanrinia.frmyw_llckd(True)
                chInfo_frm0.Show()
                chInfo_frm0.cmbck.Text = cb12(I1)
                chInfo_frm0.Dj_TH_Flag = False

                chInfo_frm0.导入增加行(0, CF_ToolMod_Frm, False)
                chInfo_frm0.WindowState = FormWindowState.Normal

                ' When this setting is nonzero, the form is locked with Lock_All and the save
                ' button is then made visible again.
                If LOA_int_zzyl_zz_or_zzxs_not_edit <> 0 Then
                    chInfo_frm0.Lock_All()
                    chInfo_frm0.BtnSave.Visible = True
                End If

                ' Close_Window_Prompt_Flag is cleared while the generated form is saved and
                ' closed, and set back once its text is added.
                Close_Window_Prompt_Flag = False
                Dim SS As String = ""
                ' Save_dj returns text that is added to the summary. An empty return ends the
                ' whole operation and leaves this form open, while documents saved in earlier
                ' passes stay saved.
                If frm.optsave_dsh.Checked = True Then
                    SS = chInfo_frm0.Save_dj("待审核")
                    If SS = "" Then
                        Exit Sub
                    Else
                        chInfo_frm0.Close()
                    End If
                End If

                If frm.optsave_sh.Checked = True Then
                    SS = chInfo_frm0.Save_dj("审核")
                    If SS = "" Then
                        Exit Sub
                    Else
                        chInfo_frm0.Close()
                    End If

                End If

                MS = MS & vbCrLf & Space(6) & SS
                Close_Window_Prompt_Flag = True

            End If
        Next

        ' The receipt takes every product in cb1 and cb2 unchanged and uses the warehouse chosen
        ' in the dialog.
        CF_ToolMod_Frm = New Class_MyInData
        CF_ToolMod_Frm.IN_spbh = cb1
        CF_ToolMod_Frm.IN_SL = cb2
        CF_ToolMod_Frm.IN_Rec_num = cb1.GetUpperBound(0)
        CF_ToolMod_Frm.IN_Sou_Text = cb1

        Dim chInfo_Frm As New lanrinia.frmyw_scrkd(True)
        chInfo_Frm.Show()
        chInfo_Frm.Dj_TH_Flag = False
        chInfo_Frm.cmbck.Text = frm.cmbck.Text

        chInfo_Frm.导入增加行(0, CF_ToolMod_Frm, False)
        chInfo_Frm.WindowState = FormWindowState.Normal
        MS = MS & vbCrLf & vbCrLf & "生产入库单："
        MS = MS & vbCrLf & Space(6)

        If LOA_int_zzyl_zz_or_zzxs_not_edit <> 0 Then
            chInfo_Frm.Lock_All()
            chInfo_Frm.BtnSave.Visible = True
        End If

        Close_Window_Prompt_Flag = False
        Dim SS_Rk As String = ""
        If frm.optsave_dsh.Checked = True Then
            SS_Rk = chInfo_Frm.Save_dj("待审核")
            ' If the save returns nothing, the flag is restored before leaving, and the issue
            ' documents already saved remain.
            If SS_Rk = "" Then Close_Window_Prompt_Flag = True : Exit Sub
            MS = MS & SS_Rk
            chInfo_Frm.Close()
        End If
        If frm.optsave_sh.Checked = True Then
            SS_Rk = chInfo_Frm.Save_dj("审核")
            If SS_Rk = "" Then Close_Window_Prompt_Flag = True : Exit Sub
            MS = MS & SS_Rk
            chInfo_Frm.Close()
        End If
        Close_Window_Prompt_Flag = True

        ' The sales form is created only after the receipt has saved, using the same product list
        ' and warehouse.
        If Ywlx = "销售" Then
            CF_ToolMod_Frm = New Class_MyInData
            CF_ToolMod_Frm.IN_spbh = cb1
            CF_ToolMod_Frm.IN_SL = cb2
            CF_ToolMod_Frm.IN_Rec_num = cb1.GetUpperBound(0)
            CF_ToolMod_Frm.IN_Sou_Text = cb1
            ' The price-related arrays IN_DJ, IN_ZK and IN_SuiLi are sized to match the product
            ' list, and every element gets the fixed value -987654321. The issue and receipt forms
            ' get no such arrays.
            ReDim CF_ToolMod_Frm.IN_DJ(0 To cb1.GetUpperBound(0))
            ReDim CF_ToolMod_Frm.IN_ZK(0 To cb1.GetUpperBound(0))
            ReDim CF_ToolMod_Frm.IN_SuiLi(0 To cb1.GetUpperBound(0))
            For sl2 As Integer = 0 To cb1.GetUpperBound(0)
                CF_ToolMod_Frm.IN_DJ(sl2) = -987654321
                CF_ToolMod_Frm.IN_ZK(sl2) = -987654321
                CF_ToolMod_Frm.IN_SuiLi(sl2) = -987654321
            Next


            Dim chInfo_Frm1 As New lanrinia.frmyw_xsckd(True)
            chInfo_Frm1.Show()
            chInfo_Frm1.Dj_TH_Flag = False
            ' The customer chosen in the dialog is copied into the sales form before its rows are
            ' imported.
            chInfo_Frm1.Uc_kh1.SetBh(frm.Uc_kh1.GetBh)
            chInfo_Frm1.cmbck.Text = frm.cmbck.Text

            chInfo_Frm1.导入增加行(0, CF_ToolMod_Frm, False)
            chInfo_Frm1.WindowState = FormWindowState.Normal
            If LOA_int_zzyl_zz_or_zzxs_not_edit <> 0 Then
                chInfo_Frm1.Lock_All()
                chInfo_Frm1.BtnSave.Visible = True
            End If
            MS = MS & vbCrLf & vbCrLf & "销售出库单："
            MS = MS & vbCrLf & Space(6)
            Close_Window_Prompt_Flag = False
            If frm.optsave_dsh.Checked = True Then
                SS_Rk = chInfo_Frm1.Save_dj("待审核")
                If SS_Rk = "" Then Close_Window_Prompt_Flag = True : Exit Sub
                MS = MS & SS_Rk
                chInfo_Frm1.Close()
            End If
            If frm.optsave_sh.Checked = True Then
                SS_Rk = chInfo_Frm1.Save_dj("审核")
                If SS_Rk = "" Then Close_Window_Prompt_Flag = True : Exit Sub
                MS = MS & SS_Rk
                chInfo_Frm1.Close()
            End If
            Close_Window_Prompt_Flag = True
        End If

        ' The summary lists each saved document's text under its kind, and appears only when a
        ' save mode was chosen.
        If frm.optsave_dsh.Checked = True Or frm.optsave_sh.Checked = True Then
            MessageBox.Show(MS)
        End If

    End Sub


    ''' <summary>
    ''' The click handler only calls creat_scrwd, so the permission and selection checks all happen
    ''' there.
    ''' </summary>
    Private Sub btncreat_scrwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncreat_scrwd.Click
        creat_scrwd()
    End Sub

    ''' <summary>
    ''' Returns -1 when the grid has no rows. Otherwise it returns the dialog result as an Integer,
    ''' where OK is 1 and Cancel is 2.
    ''' </summary>
    Private Function Select_Sp_Proc(ByVal Prompt_Flag As Boolean) As Integer

        If Me.DGVkcyl.Rows Is Nothing Then
            If Prompt_Flag = True Then MessageBox.Show("请先在表格中查询出商品!")
            Return -1
        End If
        If Me.DGVkcyl.Rows.Count = 0 Then
            If Prompt_Flag = True Then MessageBox.Show("请先在表格中查询出商品!")
            Return -1
        End If

        Dim Frm As New Frmselect_window
        Frm.btnall.Text = "所有商品"
        Frm.btnselect.Text = "选中的商品"

        Select_Sp_Proc = Frm.ShowDialog()

    End Function

    ''' <summary>
    ''' Fills the select_cpbh field that creat_scrwd reads, and returns True only when at least one
    ''' code was collected. Any exception shows a message and returns False.
    ''' </summary>
    Private Function New_Doc_Tool() As Boolean
        ' The field is reset first so that an earlier selection never carries over.
        select_cpbh = Nothing
        Dim C_Count As Integer
        Try
            C_Count = -1

            ' Without a DataSource nothing is collected, and the empty check below reports it.
            If Me.DGVkcyl.DataSource Is Nothing Then
            Else
                Dim RR As Integer = Select_Sp_Proc(False)
                ' A result of 2 (Cancel) aborts, and 1 (OK) takes every row. Any other value,
                ' including -1 from an empty grid, takes only rows whose 选取 cell is True.
                If RR = 2 Then
                    Return False
                ElseIf RR = 1 Then
                    For I As Integer = 0 To Me.DGVkcyl.Rows.Count - 1
                        C_Count = C_Count + 1
                        ReDim Preserve select_cpbh(0 To C_Count)
                        select_cpbh(C_Count) = Me.DGVkcyl.Rows(I).Cells("产品编号").Value
                    Next
                Else
                    ' Checked rows are walked from the bottom up, so select_cpbh, and therefore
                    ' the task rows, come out in reverse grid order.
                    For I As Integer = Me.DGVkcyl.Rows.Count - 1 To 0 Step -1
                        If Me.DGVkcyl.Rows(I).Cells("选取").Value = True Then

                            C_Count = C_Count + 1
                            ReDim Preserve select_cpbh(0 To C_Count)
                            select_cpbh(C_Count) = Me.DGVkcyl.Rows(I).Cells("产品编号").Value
                        End If
                    Next
                End If
            End If

            If IsNothing(select_cpbh) Then
                MessageBox.Show("请先进行预览 或是 选取表格中的产品！")
                Return False
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show("产品选取有误!" & vbCrLf & ex.Message)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Builds a production-task form from the selected components, using the quantity column the
    ''' user picks. The form is left open for editing and is not saved here.
    ''' </summary>
    Private Sub creat_scrwd()

        Try
            '判断权限
            If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("生产任务单_存为待审核单", False, "") And Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("生产任务单_存为正式单", False, "") Then
                MsgBox("权限不够:您没有生产任务单【保存为待审核单、正式单】的权限！")
                Exit Sub
            End If

            If New_Doc_Tool() = False Then Exit Sub

            Dim MSS As Integer = MsgBox("您确认要将这些选中的产品生成【生产任务单】吗？", MsgBoxStyle.YesNo)
            If MSS = MsgBoxResult.No Then
                Exit Sub
            End If

            ' The chosen text names the source of each quantity, and 欠缺量 is preselected. Cancel
            ' stops before anything is built.
            Dim Frm As New frmselect_SL_for_Cread_Ywdj
            Frm.CMBSL_Type.Items.Clear()
            Frm.CMBSL_Type.Items.Add("欠缺量")
            Frm.CMBSL_Type.Items.Add("组装可用")
            Frm.CMBSL_Type.Items.Add("本次需求")
            Frm.CMBSL_Type.Items.Add("组装使用的数量")
            Frm.CMBSL_Type.Items.Add("低于下限")
            Frm.CMBSL_Type.Text = "欠缺量"
            If Frm.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If


            ' sp_spbh lists finished products with a nonzero quantity. It serves only to exclude
            ' those codes from the task.
            Dim sp_spbh() As String = Nothing
            Dim sp_SL() As Decimal = Nothing
            Dim sp_SLs As Integer = -1
            For Each DGVR As DataGridViewRow In Me.DGVCP.Rows
                If IsNumeric(DGVR.Cells("数量").Value) = False Then Continue For
                If CDec(DGVR.Cells("数量").Value) = 0 Then Continue For
                sp_SLs = sp_SLs + 1
                ReDim Preserve sp_spbh(0 To sp_SLs)
                ReDim Preserve sp_SL(0 To sp_SLs)
                sp_spbh(sp_SLs) = DGVR.Cells("产品编号").Value
                sp_SL(sp_SLs) = CDec(DGVR.Cells("数量").Value)
            Next
            Dim COM_sp_spbh() As String = Nothing
            Dim COM_sp_SL() As Decimal = Nothing
            sp_SLs = -1
            ' Every grid row whose code matches a selected code adds a line. A code that appears
            ' in several rows, for example in different warehouses, therefore gives several task
            ' lines.
            For I1 As Integer = 0 To Me.select_cpbh.GetUpperBound(0)
                For Each DGVR As DataGridViewRow In Me.DGVkcyl.Rows
                    If DGVR.Cells("产品编号").Value = select_cpbh(I1) Then
                        Dim SLa As Decimal = 0
                        Select Case Frm.CMBSL_Type.Text
                            Case "组装使用的数量"
                                ' 组装使用的数量 uses the same rule as the issue documents, the smaller
                                ' of (组装可用 + 欠缺量) and 本次需求.
                                If CDec(OC_DbFiledVal_Ret_DecimalVal(DGVR.Cells("组装可用").Value) + OC_DbFiledVal_Ret_DecimalVal(DGVR.Cells("欠缺量").Value)) > OC_DbFiledVal_Ret_DecimalVal(DGVR.Cells("本次需求").Value) Then
                                    SLa = OC_DbFiledVal_Ret_DecimalVal(DGVR.Cells("本次需求").Value)
                                Else
                                    SLa = CDec(OC_DbFiledVal_Ret_DecimalVal(DGVR.Cells("组装可用").Value) + OC_DbFiledVal_Ret_DecimalVal(DGVR.Cells("欠缺量").Value))
                                End If
                            Case Else
                                ' The other choices read the grid column with exactly that name. A
                                ' column that does not exist throws, and the error ends in the
                                ' failure message below.
                                SLa = OC_DbFiledVal_Ret_DecimalVal(DGVR.Cells(Frm.CMBSL_Type.Text).Value)
                        End Select

                        If SLa = 0 Then Continue For
                        ' When no finished product has a quantity, sp_spbh is Nothing and this
                        ' call throws, which ends in the failure message below.
                        For I As Integer = 0 To sp_spbh.GetUpperBound(0)
                            If sp_spbh(I) = DGVR.Cells("产品编号").Value Then GoTo 1
                        Next
                        sp_SLs = sp_SLs + 1
                        ReDim Preserve COM_sp_spbh(0 To sp_SLs)
                        ReDim Preserve COM_sp_SL(0 To sp_SLs)
                        COM_sp_spbh(sp_SLs) = DGVR.Cells("产品编号").Value
                        COM_sp_SL(sp_SLs) = SLa
1:
                    End If
                Next
            Next

            If IsNothing(COM_sp_spbh) Then
                MessageBox.Show("没有产品可以生成单据【数量为零或是没有选取产品】!")
                Exit Sub
            End If
            Dim CF_ToolMod_Frm As New Class_MyInData
            CF_ToolMod_Frm = New Class_MyInData
            CF_ToolMod_Frm.IN_spbh = COM_sp_spbh
            CF_ToolMod_Frm.IN_SL = COM_sp_SL
            CF_ToolMod_Frm.IN_Rec_num = COM_sp_spbh.GetUpperBound(0)
            CF_ToolMod_Frm.IN_Sou_Text = COM_sp_spbh
            ' The price arrays and IN_Mxbz are sized to the line count. Every element gets
            ' -987654321, and IN_Mxbz gets it as a string.
            ReDim CF_ToolMod_Frm.IN_DJ(0 To COM_sp_spbh.GetUpperBound(0))
            ReDim CF_ToolMod_Frm.IN_ZK(0 To COM_sp_spbh.GetUpperBound(0))
            ReDim CF_ToolMod_Frm.IN_SuiLi(0 To COM_sp_spbh.GetUpperBound(0))
            ReDim CF_ToolMod_Frm.IN_Mxbz(0 To COM_sp_spbh.GetUpperBound(0))
            For sl2 As Integer = 0 To COM_sp_spbh.GetUpperBound(0)
                CF_ToolMod_Frm.IN_DJ(sl2) = -987654321
                CF_ToolMod_Frm.IN_ZK(sl2) = -987654321
                CF_ToolMod_Frm.IN_SuiLi(sl2) = -987654321
                CF_ToolMod_Frm.IN_Mxbz(sl2) = "-987654321"
            Next

            ' The task form is shown and filled but not saved, so the user finishes it there.
            Dim chInfo_frm As New lanrinia.frmyw_scrwd(True)
            chInfo_frm.Show()
            chInfo_frm.导入增加行(0, CF_ToolMod_Frm, False)
            chInfo_frm.WindowState = FormWindowState.Normal
        Catch ex As Exception
            ' Any exception from the checks, the grid reads or the form setup ends here with its
            ' message.
            MessageBox.Show("创建任务单失败!" & vbCrLf & ex.Message)
        End Try
    End Sub

End Class
