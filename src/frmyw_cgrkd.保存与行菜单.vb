' Saves a purchase receipt from the form's header controls and grid in one database transaction,
' and handles the grid's edit menu. Save_dj runs its checks first. A dialog then sets Dj_Sh_Flag,
' which chooses between an approved and a pending save. When Sou_djbh holds a number, the stored
' receipt is deleted and written again; otherwise a new number is reserved. Header and detail
' structures are then built, written, logged and committed, and DJ_SH approves the receipt
' afterwards if chosen. The menu handlers change grid rows and then call Re_Cmp_HjVal so the total
' labels read by Save_dj follow the grid.
Imports System.Drawing.Color
Imports Newtonsoft
Imports lanrinia.MyProg
Imports lanrinia.MyDJ
Imports lanrinia.MyDJBH


Partial Public Class frmyw_cgrkd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the saved receipt number, or "" when any step stops the save. Exits taken before
    ''' BeginTransaction leave Cancel_Flag at its default False, so Finally rolls nothing back.
    ''' Exits to Enddd after it leave the flag True, so Finally rolls back.
    ''' </summary>
    Private Function Save_dj() As String

        Dim rs As System.Data.OleDb.OleDbDataReader = Nothing

        ' True only between BeginTransaction and Commit; Finally rolls back when it is still True.
        Dim Cancel_Flag As Boolean

        Dim Sp As New Class_SP


        Dim Dj_type_sf_frm As Frmdjsavetype_select

        Dim Ret_val As Integer

        Try
            Dim ixh As Integer = -1

            ' These checks run before the dialog opens, so a failed check ends the save before
            ' anything is written.
            If END_QCJZ(False) = False Then
                Save_dj = ""
                GoTo ENd1
            End If
            If Check_JZ_Date(DTPrq.Value) = False Then
                Save_dj = ""
                GoTo ENd1
            End If
            If Check_Dgv_Cpbh_Exist(DGV, Nothing) = False Then
                Save_dj = ""
                GoTo ENd1
            End If

            ' Yes saves as approved, No saves as pending, and any other result (such as closing
            ' the dialog) cancels the save.
            Dj_type_sf_frm = New Frmdjsavetype_select("采购入库单")

            If Not Dj_type_sf_frm Is Nothing AndAlso Not Dj_type_sf_frm.IsDisposed Then
            Else
                Save_dj = ""
                GoTo ENd1
            End If
            ' When the receipt being edited was already approved, the btnyd button is hidden in
            ' the dialog.
            If Sou_djbh <> "" And Sou_Dj_Sh_Flag = True Then
                Dj_type_sf_frm.btnyd.Visible = False
            End If

            Ret_val = Dj_type_sf_frm.ShowDialog()
            Dj_type_sf_frm.Dispose()



            Select Case Ret_val
                Case DialogResult.Yes
                    Dj_Sh_Flag = True
                Case DialogResult.No
                    Dj_Sh_Flag = False
                Case Else
                    Save_dj = ""
                    GoTo ENd1
            End Select
            ' Exit Function still runs Finally, but Cancel_Flag is False here, so no rollback
            ' happens.
            If Check_DGV_spkc() = False Then
                Save_dj = ""
                Exit Function
            End If

            ' When approving, the loop gathers one entry per grid row that has an order number, a
            ' product number and a non-zero quantity, filling three parallel arrays. ICnts_Ys is
            ' the last index and stays -1 when no row qualifies, in which case the order check is
            ' skipped. Example: three rows where the second has no order number give arrays of
            ' length 2 holding rows one and three.
            If Dj_Sh_Flag Then
                Dim YS_djh_S() As String = Nothing
                Dim YS_CPs() As String = Nothing
                Dim YS_Qls() As Decimal = Nothing
                Dim ICnts_Ys As Integer = -1
                For Each mrow As DataGridViewRow In DGV.Rows
                    Dim YS_cpbh As String
                    Dim YS_djbh As String
                    Dim YS_ql As Decimal
                    YS_djbh = OC_DbFiledVal_Ret_StrVal(mrow.Cells("采购订单编号").Value)
                    YS_cpbh = OC_DbFiledVal_Ret_StrVal(mrow.Cells("产品编号").Value)
                    YS_ql = OC_DbFiledVal_Ret_DecimalVal(mrow.Cells("数量").Value)
                    If YS_cpbh <> "" And YS_djbh <> "" And YS_ql <> 0 Then
                        ICnts_Ys = ICnts_Ys + 1
                        ReDim Preserve YS_djh_S(ICnts_Ys)
                        YS_djh_S(ICnts_Ys) = YS_djbh
                        ReDim Preserve YS_CPs(ICnts_Ys)
                        YS_CPs(ICnts_Ys) = YS_cpbh
                        ReDim Preserve YS_Qls(ICnts_Ys)
                        YS_Qls(ICnts_Ys) = YS_ql
                    End If
                Next
                If ICnts_Ys > -1 Then
                    If MyDJ.Mdl_金额_收款单_付款单.Ywdj_SH_Check_DD(Dj_TH_Flag, "采购入库单", "采购订单", YS_djh_S, YS_CPs, YS_Qls) = False Then
                        Save_dj = ""
                        GoTo ENd1
                    End If
                End If

            End If

            ' From this point every GoTo Enddd and every exception ends with a rollback.
            Cursor = Cursors.WaitCursor
            CNmain.BeginTransaction()

            Cancel_Flag = True


            ' A non-empty Sou_djbh means an existing receipt is being edited rather than created.
            If Sou_djbh <> "" Then
                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Save_dj = ""
                    GoTo Enddd
                End If
                ' Only the original number is uppercased, so a typed number with lowercase letters
                ' always runs the duplicate check.
                If Sou_djbh.ToUpper <> TxtDjbh.Text Then
                    If Check_Djbh_Exist_Flag("采购入库单", TxtDjbh.Text, -1) Then
                        MessageBox.Show("当前单据编号已经有被使用，不可以重复！")
                        Save_dj = ""
                        GoTo Enddd
                    End If
                End If
                ' Only applies when a pending receipt is being approved now; with 1, the check's
                ' message reports the number as already approved.
                If Sou_djbh <> "" And Sou_Dj_Sh_Flag = False And Dj_Sh_Flag = True Then
                    If Check_Djbh_Exist_Flag("采购入库单", TxtDjbh.Text, 1) Then
                        MessageBox.Show("当前单据编号已经被审核,请检查！" &
                                        vbCrLf & vbCrLf &
                                        "1.是否重复审核此单据" &
                                        vbCrLf &
                                        "2.可以修改单据编号,再保存审核")
                        Save_dj = ""
                        GoTo Enddd
                    End If
                End If
                ' An already approved original goes through Dj_ZF before it is deleted, and a
                ' False result stops the save.
                If Sou_Dj_Sh_Flag Then

                    If Dj_ZF(Sou_djbh) = False Then
                        Save_dj = ""
                        GoTo Enddd
                    End If
                End If
                ' The original number is what gets deleted. Ywdj_Add below writes the
                ' receipt again under the number in the text box.
                Dim al_djbh(0) As String

                al_djbh(0) = Sou_djbh
                If Ywdj_Del(al_djbh, "采购入库单", True, False, False) = False Then
                    Save_dj = ""
                    GoTo Enddd
                End If
            Else
                ' For a new receipt, a typed number that is already in use is replaced by a
                ' freshly generated one. Otherwise Compute_Djbh_Lsh_And_Update_Currlsh is given
                ' the typed number.
                If Check_Djbh_Exist_Flag("采购入库单", TxtDjbh.Text, -1) Then
                    TxtDjbh.Text = GetORSet_New_Djbh("采购入库单", True, True)
                Else
                    Compute_Djbh_Lsh_And_Update_Currlsh("采购入库单", TxtDjbh.Text)
                End If
                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Save_dj = ""
                    GoTo Enddd
                End If

            End If

            ' The header totals are copied from the total labels, so they hold whatever
            ' Re_Cmp_HjVal last computed.
            Dim Mzb_cgrkd As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB = Nothing


            Ywdj_Zb_Init(Mzb_cgrkd)
            Dim Mdj_Mx() As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX = Nothing

            Mzb_cgrkd.Ywlx = "采购入库单"

            Mzb_cgrkd.Djbh = TxtDjbh.Text
            Mzb_cgrkd.Dwbh = Uc_Gys1.GetBh()
            Mzb_cgrkd.Dwlx = "供应商"

            Mzb_cgrkd.ZF = Dj_ZF_Flag

            Mzb_cgrkd.Already_SH_Flag = Dj_Sh_Flag
            Mzb_cgrkd.TH = Dj_TH_Flag

            Mzb_cgrkd.rq = DTPrq.Value
            Mzb_cgrkd.ck = cmbck.Text
            Mzb_cgrkd.Jsr = CmbJsr.GetGh()
            Mzb_cgrkd.Dj_State = cmbDj_State.Text
            Mzb_cgrkd.Scrw_Djbh = txtscrwdh.Text
            Mzb_cgrkd.Jqbh = OC_Curr_jqbh


            Mzb_cgrkd.Zdr = OC_Curr_Gh

            Mzb_cgrkd.djbz = cmbdjbz.Text

            Mzb_cgrkd.Zrck = cmbcg_type.Text
            Mzb_cgrkd.Hjsl = LBhjsl.Text
            Mzb_cgrkd.Hjzl = lbhjzl.Text
            Mzb_cgrkd.Hjje = lbhjje.Text
            Mzb_cgrkd.Hjpd_Qje = lbhjsqje.Text
            Mzb_cgrkd.Sendywlx = cmbsendywlx.Text
            Mzb_cgrkd.SendBz = cmbsendbz.Text

            ' Rows with an empty product number are skipped through Xh_Continue. ixh counts only
            ' the kept rows, so Mdj_Mx has no gaps.
            ixh = -1
            For X = 0 To DGV.Rows.Count - 1
                Dim cpbh As String = OC_DbFiledVal_Ret_StrVal(DGV.Rows(X).Cells("产品编号").Value.ToString)
                If cpbh = "" Then
                    GoTo Xh_Continue
                End If

                ixh = ixh + 1
                ReDim Preserve Mdj_Mx(ixh)
                Ywdj_Mxb_Init(Mdj_Mx(ixh))

                Mdj_Mx(ixh).djbh = Mzb_cgrkd.Djbh
                Mdj_Mx(ixh).Ywlx = "采购入库单"
                Mdj_Mx(ixh).Already_SH_Flag = Dj_Sh_Flag

                Mdj_Mx(ixh).Cpbh = cpbh
                Mdj_Mx(ixh).Sl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(X).Cells("数量").Value.ToString)

                Rem 不含税单价
                Mdj_Mx(ixh).Dj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(X).Cells("不含税单价").FormattedValue.ToString)

                Mdj_Mx(ixh).ZK = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(X).Cells("折扣").Value.ToString)

                Mdj_Mx(ixh).SuiLi = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(X).Cells("税率").Value.ToString)

                Rem 含税金额
                Mdj_Mx(ixh).je = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(X).Cells("含税金额").Value.ToString)

                Rem 含税单价
                Mdj_Mx(ixh).PD_ykje = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(X).Cells("含税单价").FormattedValue.ToString)
                Rem 不含税金额
                Mdj_Mx(ixh).PD_Qje = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(X).Cells("不含税金额").Value.ToString)

                Mdj_Mx(ixh).Bz = OC_DbFiledVal_Ret_StrVal(DGV.Rows(X).Cells("备注").Value.ToString)
                Mdj_Mx(ixh).Pc = OC_DbFiledVal_Ret_StrVal(DGV.Rows(X).Cells("批次").Value.ToString)

                Mdj_Mx(ixh).DD_Djbh = OC_DbFiledVal_Ret_StrVal(DGV.Rows(X).Cells("采购订单编号").Value.ToString)
                Mdj_Mx(ixh).Dpzl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(X).Cells("单品重量").Value.ToString)

                Mdj_Mx(ixh).Zlxj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(X).Cells("重量小计").Value.ToString)


                Mdj_Mx(ixh).cbdj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(X).Cells("成本单价").Value.ToString)
                Mdj_Mx(ixh).cbje = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(X).Cells("成本金额").Value.ToString)

                Mdj_Mx(ixh).Cur_Scgx = OC_DbFiledVal_Ret_StrVal(DGV.Rows(X).Cells("货架号").Value.ToString)

                Mdj_Mx(ixh).Skdh = OC_DbFiledVal_Ret_StrVal(DGV.Rows(X).Cells("付款单号").Value.ToString)

                Mdj_Mx(ixh).FP_code = OC_DbFiledVal_Ret_StrVal(DGV.Rows(X).Cells("发票票号").Value.ToString)
                Mdj_Mx(ixh).FP_lx = OC_DbFiledVal_Ret_StrVal(DGV.Rows(X).Cells("发票类型").Value.ToString)
                Mdj_Mx(ixh).FP_rq = OC_DbFiledVal_Ret_StrVal(DGV.Rows(X).Cells("开票日期").Value.ToString)

                Mdj_Mx(ixh).Jk_Flag = False
                Mdj_Mx(ixh).Bzq = OC_DbFiledVal_Ret_StrVal(DGV.Rows(X).Cells("保质期").Value.ToString)
                Mdj_Mx(ixh).Scrq = OC_DbFiledVal_Ret_StrVal(DGV.Rows(X).Cells("生产日期").Value.ToString)
                Mdj_Mx(ixh).Dqrq = OC_DbFiledVal_Ret_StrVal(DGV.Rows(X).Cells("到期日期").Value.ToString)
Xh_Continue:
            Next

            ' The header and all kept detail rows are written in one call inside the open
            ' transaction.
            If Ywdj_Add(Mzb_cgrkd, Mdj_Mx, Nothing) = False Then
                Save_dj = ""
                GoTo Enddd
            End If

            ' The history action is "更改单据" when an existing number was edited, else "新增单据". The
            ' status is "正式单" for an approved save, else "待审核".
            If Dj_Operation_History_Add("采购入库单",
                                        Mzb_cgrkd.Djbh,
                                    IIf(Sou_djbh = "", "新增单据", "更改单据"),
                                    IIf(Dj_Sh_Flag = True, "正式单", "待审核")) = False Then
                Save_dj = ""
                GoTo Enddd
            End If

            ' Pictures in UC_ywdj_pic_list1 are saved under the final number, which may differ
            ' from the typed one after a new number was generated.
            If ywdj_pic.ywdj_pic.ywdj_save("采购入库单", TxtDjbh.Text, UC_ywdj_pic_list1) = False Then
                Save_dj = ""
                GoTo Enddd
            End If

            ' Cancel_Flag is cleared straight after the commit, so Finally does not roll back work
            ' that is already committed.
            CNmain.Commit()

            Cancel_Flag = False
            Sou_djbh = TxtDjbh.Text

            If Mzb_cgrkd.Already_SH_Flag Then
                ' Approval runs after the commit. If it fails, the receipt stays saved as written,
                ' but Save_dj returns "" and no success message is shown.
                If DJ_SH(Mzb_cgrkd.Djbh, False, False, False) = False Then
                    Save_dj = ""
                    GoTo Enddd
                End If
            End If

            ' When wxxcx_in_djbh is set, that number is passed to deldj after the save; the call's
            ' result is not checked.
            If wxxcx_in_djbh <> "" Then
                Wxxcx.MDL_wxxcx.deldj(wxxcx_in_djbh)
            End If


            Cursor = Cursors.Default

            Sou_djbh = TxtDjbh.Text

            MsgBox("保存操作完成！" & vbCrLf & vbCrLf & "单据编号:" & TxtDjbh.Text, vbOKOnly + vbDefaultButton1)


            ' For an approved receipt, printing first disables BtnSave and refills the stock
            ' quantities for the chosen warehouse.
            If MsgBox("您现在要打印当前单据吗？", vbYesNo + vbDefaultButton1) = MsgBoxResult.Yes Then
                If Mzb_cgrkd.Already_SH_Flag Then
                    BtnSave.Enabled = False
                    Call DGV.YwDjTable.Re_Fill_Kcsl(cmbck.Text, DGV)
                End If
                Call Prn_Dj("", False, "")
            End If
            Save_dj = TxtDjbh.Text
            GoTo ENd1

Enddd:

        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Save_dj = ""

        Finally
            If Not IsNothing(rs) Then
                rs.Close()
            End If
            Cursor = Cursors.Default


            If Cancel_Flag = True Then
                CNmain.Rollback()
            End If

        End Try
ENd1:
    End Function

    ''' <summary>
    ''' Opens the column settings dialog at the cursor, then calls Check_Qx once the dialog has
    ''' closed.
    ''' </summary>
    Private Sub BtnDgvSet_Click(sender As Object, e As EventArgs) Handles BtnDgvSet.Click
        Dim Frm As frmDgvMenu = New frmDgvMenu(Me, DGV, "", Nothing, Nothing)
        If Not Frm Is Nothing AndAlso Not Frm.IsDisposed Then
        Else
            Exit Sub
        End If


        Frm.Left = MousePosition.X
        Frm.Top = MousePosition.Y


        Frm.ShowDialog()
        Frm.Dispose()

        Call Check_Qx()


    End Sub


    Private Sub BtnEdit_Click(sender As Object, e As EventArgs) Handles BtnEdit.Click
        ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub 查看产品ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 查看产品ToolStripMenuItem.Click
        Call Look_Doc()
    End Sub

    ''' <summary>
    ''' Sp here is the form-level member; the local Sp declared inside Save_dj is a separate object.
    ''' </summary>
    Private Sub Look_Doc()
        If DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information)
            Exit Sub
        End If
        Sp.OPEN_window_SP_Look(DGV.Rows(DGV.CurrentRow.Index).Cells("产品编号").Value.ToString)
    End Sub

    Private Sub 插入空行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 插入空行ToolStripMenuItem.Click
        DGV.Insert_Empty_Row()
    End Sub

    ''' <summary>
    ''' Each row-removal handler calls Re_Cmp_HjVal afterwards, so the total labels match the
    ''' remaining rows.
    ''' </summary>
    Private Sub 删除选中行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 删除选中行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Del_Select_Row(DGV)
        Call Re_Cmp_HjVal()
    End Sub

    Private Sub 删除产品间的空行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 删除产品间的空行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Del_Cp_Bettwen_Empty_Row(DGV, "产品编号")
        Call Re_Cmp_HjVal()
    End Sub

    Private Sub 删除所有空行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 删除所有空行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Del_ALL_Empty_Row(DGV, "产品编号", True)
        Call Re_Cmp_HjVal()
    End Sub

    ''' <summary>
    ''' Needs a current row, because imported rows are inserted at that row's index. The dialog
    ''' opens near the cursor, and when its bottom would pass the primary screen height it moves up
    ''' to end 50 pixels above it. Example: screen 1080, dialog height 400, cursor Y 900 gives Top
    ''' 870, and 870 + 400 &gt; 1080, so Top becomes 630.
    ''' </summary>
    Private Sub 导入ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 导入ToolStripMenuItem.Click
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim MyData As New Class_MyInData

        Dim Frmin As frmIn_Data = New frmIn_Data("采购入库单", MyData)
        Frmin.Left = MousePosition.X
        Frmin.Top = MousePosition.Y - 30

        If Frmin.Top + Frmin.Height > Screen.PrimaryScreen.Bounds.Height Then
            Frmin.Top = Screen.PrimaryScreen.Bounds.Height - Frmin.Height - 50
        End If

        Dim In_Ret As DialogResult = Frmin.ShowDialog
        Frmin.Dispose()
        ' Any result other than OK discards the data gathered in MyData.
        If In_Ret <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        导入增加行(DGV.CurrentRow.Index, MyData, True)


    End Sub

End Class
