' Validates, saves, voids, audits and deletes sales-contract documents for this form, and provides
' the grid's context-menu actions. Save_dj is the main path: it checks period closing and product
' codes, and asks whether the document is saved as formal (audited) or pending. Then, in one
' transaction on CNmain, it replaces any earlier copy under the source number, writes the header
' and line structures built from the form, and logs the change. After committing it calls DJ_SH
' separately when the document was saved as formal. Each state change wraps a Ywdj_Set_State and
' Dj_Operation_History_Add pair in its own transaction, so the flag and its history entry are
' written or rolled back together.
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Imports lanrinia.MyDJ
Imports lanrinia.MyDJBH

Partial Public Class frmyw_xsht
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the pre-save checks in order and stops at the first failure after showing a message:
    ''' customer exists and is not stopped, document number present, handler valid, no duplicate
    ''' product rows, at least one product row with an acceptable quantity, then both dates not
    ''' earlier than the creation date. Any exception also yields False.
    ''' </summary>
    Private Function Check_Save() As Boolean
        Try
            '进行保存的条件检测
            If Uc_kh1.Check_kh_Exist = False Then
                Check_Save = False
                MessageBox.Show("客户编号不存在，请重新选择！")
                Exit Function
            End If
            If kh.Check_Stop_Khbh_FLag(Uc_kh1.GetBh) Then
                MessageBox.Show("客户已被停用,不可以操作!")
                Uc_kh1.cmbkh.Focus()
                Check_Save = False
                Exit Function
            End If
            ' Each of these single-line checks returns False immediately, so later checks never
            ' run once one fails.
            If TxtDjbh.Text = "" Then MessageBox.Show("请先录入单据编号！") : Check_Save = False : Exit Function
            If Not Check_Gh_Exist(CmbJsr.GetGh) Then MessageBox.Show("经手人工号不存在，请检查！") : Check_Save = False : Exit Function

            '2013-10-23 add 检测是否有重复的产品录入
            If Check_DGV_Re_Record("销售合同", DGV, "产品编号") Then
                MessageBox.Show("单据中不能有相同的产品重复录入，请合并为一行！")
                Check_Save = False
                Exit Function
            End If

            Dim cpbh As String, sl As Decimal, Find_Row_Flag As Boolean = False
            For Each Dr As DataGridViewRow In DGV.Rows
                ' sl is reset for every row so a non-numeric quantity counts as 0 and is rejected,
                ' instead of reusing the previous row's value.
                cpbh = Dr.Cells("产品编号").Value.ToString : sl = 0 '20130114 add sl=0
                If cpbh = "" Then Continue For
                If IsNumeric(Dr.Cells("数量").Value.ToString) Then sl = CDec(Dr.Cells("数量").Value.ToString)
                ' The string "1" is converted to a number before concatenation, so the zero-based
                ' row index 2 is reported to the user as row 3.
                If sl = 0 Then MessageBox.Show("第 " & Dr.Index + "1" & " 行的产品的数量不能为0！") : Check_Save = False : Exit Function
                '20131202 add 限制相同的情况
                If sl < 0 And Mdl_全局变量.LOA_Int_ywdj_xs_cg_allow_sl_xy0 = 0 Then MessageBox.Show("第 " & Dr.Index + "1" & " 行的产品的数量要求大于0！") : Check_Save = False : Exit Function
                Find_Row_Flag = True
            Next
            ' Blank-code rows are skipped above, so a grid containing only empty rows fails here.
            If Find_Row_Flag = False Then MessageBox.Show("没有产品清单录入，不能保存！") : Check_Save = False : Exit Function

            ' Both dates are formatted with OC_format_Date and compared as text.
            If DTPyxrq.Value.ToString(OC_format_Date) < DTPrq.Value.ToString(OC_format_Date) Then MessageBox.Show("有效日期不能早于制单日期！") : Check_Save = False : Exit Function
            If DTPjhrq.Value.ToString(OC_format_Date) < DTPrq.Value.ToString(OC_format_Date) Then MessageBox.Show("交货日期不能早于制单日期！") : Check_Save = False : Exit Function
            Return True
        Catch ex As Exception
            MessageBox.Show("检测保存条件时出错！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Voids a contract: it refuses one that is already void, then sets the void flag and records
    ''' the history entry in one transaction. It returns True only after a commit.
    ''' </summary>
    Public Function Dj_ZF(ByVal Djbh As String) As Boolean
        Dim Dr As OleDb.OleDbDataReader = Nothing, Tran_begin_flag As Boolean = False
        Dj_ZF = False
        Try
            If Ywdj_Read_State(Djbh, "销售合同", "作废") Then MessageBox.Show("单据已被作废，不可以重复作废！") : Dj_ZF = False : Exit Function
            CNmain.BeginTransaction() : Tran_begin_flag = True
            ' Exiting here leaves Tran_begin_flag True, so the Finally block rolls the transaction
            ' back and no partial state is kept.
            If Ywdj_Set_State(Djbh, "销售合同", "作废", True) = False Then Dj_ZF = False : Exit Function
            If Dj_Operation_History_Add("销售合同", Djbh, "作废单据", "") = False Then Dj_ZF = False : Exit Function
            ' The flag is cleared right after Commit so the Finally block does not roll back
            ' committed work.
            CNmain.Commit() : Tran_begin_flag = False
            Dj_ZF = True
        Catch ex As Exception
            If Tran_begin_flag Then CNmain.Rollback()
            MessageBox.Show("单据作废操作失败！" & vbCrLf & ex.Message)
            Dj_ZF = False
        Finally
            If Tran_begin_flag Then CNmain.Rollback()
            If IsNothing(Dr) = False Then Dr.Close()
        End Try
    End Function
    ''' <summary>
    ''' Mirror of Dj_ZF. It clears the void flag and logs the reversal, and it requires the document
    ''' to be void at the moment it is called.
    ''' </summary>
    Public Function Dj_CXZF(ByVal Djbh As String) As Boolean
        Dim Dr As OleDb.OleDbDataReader = Nothing, Tran_begin_flag As Boolean = False
        Dj_CXZF = False
        Try
            If Ywdj_Read_State(Djbh, "销售合同", "作废") = False Then MessageBox.Show("单据状态已经不是作废单据，不可以撤消作废！") : Dj_CXZF = False : Exit Function
            CNmain.BeginTransaction() : Tran_begin_flag = True
            If Ywdj_Set_State(Djbh, "销售合同", "作废", False) = False Then Dj_CXZF = False : Exit Function
            If Dj_Operation_History_Add("销售合同", Djbh, "撤消作废", "") = False Then Dj_CXZF = False : Exit Function
            If Tran_begin_flag Then CNmain.Commit() : Tran_begin_flag = False
            Dj_CXZF = True
        Catch ex As Exception
            If Tran_begin_flag Then CNmain.Rollback()
            MessageBox.Show("单据撤消作废操作失败！" & vbCrLf & ex.Message)
            Dj_CXZF = False
        Finally
            If Tran_begin_flag Then CNmain.Rollback()
            If IsNothing(Dr) = False Then Dr.Close()
        End Try
    End Function
    ''' <summary>
    ''' Marks a contract as audited under the same permission key used for saving as a formal
    ''' document. When Check_Dj_State_Flag is False, the void and already-audited checks are
    ''' skipped, as Save_dj does right after writing an audited header.
    ''' </summary>
    Public Function DJ_SH(ByVal Djbh As String, ByVal Prompt_Sh_Select_Window_Flag As Boolean, ByVal Check_Dj_State_Flag As Boolean) As Boolean
        Dim Dr As OleDb.OleDbDataReader = Nothing, Tran_begin_flag As Boolean = False
        DJ_SH = False
        Try
            If Not OC_Check_Ygqx("销售合同_存为正式单", True, "") Then Return False
            If Check_Dj_State_Flag Then
                If Ywdj_Read_State(Djbh, "销售合同", "作废") Then MessageBox.Show("单据已被作废，不可以审核！") : DJ_SH = False : Exit Function
                If Ywdj_Read_State(Djbh, "销售合同", "已审核") Then MessageBox.Show("单据已经是审核状态，不可以再次审核！") : DJ_SH = False : Exit Function
            End If

            CNmain.BeginTransaction() : Tran_begin_flag = True
            If Ywdj_Set_State(Djbh, "销售合同", "已审核", True) = False Then DJ_SH = False : Exit Function
            If Dj_Operation_History_Add("销售合同", Djbh, "审核单据", "") = False Then DJ_SH = False : Exit Function
            CNmain.Commit() : Tran_begin_flag = False
            DJ_SH = True
        Catch ex As Exception
            If Tran_begin_flag Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            DJ_SH = False
        Finally
            If Tran_begin_flag Then CNmain.Rollback()
            If IsNothing(Dr) = False Then Dr.Close()
        End Try
    End Function
    ''' <summary>
    ''' Reverses an audit. Void or not-audited documents are refused. When Prompt_Flag is set, the
    ''' user must confirm, and answering No returns False before any transaction starts.
    ''' </summary>
    Public Function DJ_CxSH(ByVal Djbh As String, ByVal Prompt_Flag As Boolean) As Boolean
        Dim Dr As OleDb.OleDbDataReader = Nothing, Tran_begin_flag As Boolean = False
        DJ_CxSH = False
        Try
            If Not OC_Check_Ygqx("销售合同_存为正式单", True, "") Then Return False
            If Ywdj_Read_State(Djbh, "销售合同", "作废") Then MessageBox.Show("单据已被作废，不可以撤消审核！") : DJ_CxSH = False : Exit Function
            If Ywdj_Read_State(Djbh, "销售合同", "已审核") = False Then MessageBox.Show("单据已经是待审核状态，不可以撤消审核！") : DJ_CxSH = False : Exit Function

            If Prompt_Flag Then
                If MessageBox.Show("您确认要将单据:" & Djbh & "审核状态撤消吗？", "撤消审核", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                    DJ_CxSH = False : Exit Function
                End If
            End If

            CNmain.BeginTransaction() : Tran_begin_flag = True
            If Ywdj_Set_State(Djbh, "销售合同", "已审核", False) = False Then DJ_CxSH = False : Exit Function
            If Dj_Operation_History_Add("销售合同", Djbh, "撤消审核", "") = False Then DJ_CxSH = False : Exit Function

            CNmain.Commit() : Tran_begin_flag = False
            DJ_CxSH = True
        Catch ex As Exception
            If Tran_begin_flag Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            DJ_CxSH = False
        Finally
            If Tran_begin_flag Then CNmain.Rollback()
            If IsNothing(Dr) = False Then Dr.Close()
        End Try
    End Function
    Public Function DJ_Del(ByVal Djbh As String) As Boolean
        ' Ywdj_Del takes an array of numbers, so the single number is wrapped in a one-element
        ' array.
        Dim Arr(0) As String : Arr(0) = Djbh
        Return Ywdj_Del(Arr, "销售合同", False, True, True)
    End Function

    ''' <summary>
    ''' Returns the saved document number, or an empty string when any check fails, the user
    ''' cancels, or an error occurs. Sou_djbh distinguishes editing an existing document (non-empty)
    ''' from creating a new one.
    ''' </summary>
    Private Function Save_dj() As String
        Dim Tran_begin_flag As Boolean = False, cls_Sp As New Class_SP, Dr As OleDb.OleDbDataReader = Nothing
        Dim arr() As MyDJ._DJStruct_Ywdj_MX, X As Integer = -1, ret_int As Integer
        Dim DJZB As MyDJ._DJStruct_Ywdj_ZB, OC_Curr_Cpbh As String, I As Integer
        Try
            '检查结日期，是否能保存 2012-08-13 add
            If Not END_QCJZ(False) Then Return ""
            '2013-01-28 判断结账情况
            If Check_JZ_Date(DTPrq.Value) = False Then Return ""

            If Check_Dgv_Cpbh_Exist(DGV, Nothing) = False Then Return ""

            Dim Frm As New Frmdjsavetype_select("销售合同")
            If Frm Is Nothing OrElse Frm.IsDisposed Then Return ""
            ' When an already-audited source is being edited, btnyd is hidden in the save-type
            ' dialog.
            If Sou_djbh <> "" And Sou_Dj_Sh_Flag Then Frm.btnyd.Visible = False '2014-02-19 add
            ret_int = Frm.ShowDialog : Frm.Dispose()
            ' ShowDialog's result is compared with the DialogResult values Yes (6) and No (7): Yes
            ' saves as an audited formal document, No saves as pending, and any other result such
            ' as closing the dialog aborts the save.
            Select Case ret_int
                Case 6 : Dj_Sh_Flag = True
                Case 7 : Dj_Sh_Flag = False
                Case Else : Return ""
            End Select

            Me.Cursor = Cursors.WaitCursor
            CNmain.BeginTransaction() : Tran_begin_flag = True

            ' Edit path. A renamed number must be unused. Re-auditing an unaudited source under a
            ' number that is already audited is refused. An audited source is voided before its
            ' stored rows are removed.
            If Sou_djbh <> "" Then
                If TxtDjbh.Text = "" Then MessageBox.Show("请先录入单据编号！") : Return ""
                '如果更改了单据编号，检查是否已经有被用掉过
                If Sou_djbh.ToUpper <> TxtDjbh.Text.ToUpper Then
                    If Check_Djbh_Exist_Flag("销售合同", TxtDjbh.Text, -1) Then MessageBox.Show("当前单据编号已经有被使用，不可以重复！") : Return ""
                End If
                '检查是否重复审核单据
                If Sou_djbh <> "" And Sou_Dj_Sh_Flag = False And Dj_Sh_Flag Then
                    If Check_Djbh_Exist_Flag("销售合同", TxtDjbh.Text, 1) Then MessageBox.Show("当前单据编号已经被审核,请检查！" & vbCrLf & vbCrLf & "1.是否重复审核此单据" & vbCrLf & "2.可以修改单据编号,再保存审核") : Return ""
                End If
                ' Dj_ZF runs its own BeginTransaction and Commit on CNmain while this method's
                ' transaction is already open.
                If Sou_Dj_Sh_Flag Then If Dj_ZF(Sou_djbh) = False Then Return ""
                ' Rows stored under the source number are deleted so that Ywdj_Add below writes
                ' the contract afresh.
                If Ywdj_Del({Sou_djbh}, "销售合同", True, False, False) = False Then Return ""
            Else
                '检查单据编号是否已存在，存在则重新生成一个
                If Check_Djbh_Exist_Flag("销售合同", TxtDjbh.Text, -1) Then
                    '20140610 change 单号已存在时，单号重新生成
                    TxtDjbh.Text = GetORSet_New_Djbh("销售合同", True, True)
                Else
                    '检查单据编号是否为最大流水号，不是则更新当前流水号
                    Compute_Djbh_Lsh_And_Update_Currlsh("销售合同", TxtDjbh.Text)
                End If
                '新增时，检测当前单据编号是否为空
                If TxtDjbh.Text = "" Then MessageBox.Show("请先录入单据编号！") : Return ""
            End If


            ' The header structure is reset and initialised before its fields are filled from the
            ' form controls.
            DJZB = Nothing      '单据主表

            Ywdj_Zb_Init(DJZB)
            DJZB.Ywlx = "销售合同" : DJZB.Djbh = TxtDjbh.Text : DJZB.Dwbh = Uc_kh1.GetBh : DJZB.Dwlx = "客户"
            DJZB.ZF = Dj_ZF_Flag : DJZB.Already_SH_Flag = Dj_Sh_Flag : DJZB.rq = DTPrq.Value
            DJZB.Yxrq = DTPyxrq.Value.ToString(OC_format_Date) : DJZB.Jhrq = DTPjhrq.Value.ToString(OC_format_Date)
            DJZB.Jsr = CmbJsr.GetGh : DJZB.Dj_State = cmbDj_State.Text
            DJZB.Jqbh = OC_Curr_jqbh : DJZB.Zdr = OC_Curr_Gh : DJZB.djbz = cmbdjbz.Text
            DJZB.Zrck = cmbxs_type.Text

            ' The totals come from the label texts; CDec throws on non-numeric text, which the
            ' Catch turns into a failed save.
            DJZB.Hjsl = CDec(LBhjsl.Text) : DJZB.Hjzl = CDec(lbhjzl.Text) : DJZB.Hjje = CDec(lbhjje.Text)
            DJZB.Hjpd_Qje = CDec(lbhjsqje.Text) '历史判断不含税金额
            DJZB.QDDD = txtQDDD.Text : DJZB.Other_ydsx = TxtOther_ydsx.Text
            DJZB.Sendywlx = cmbsendywlx.Text   '发货业务类别 2014-03-17 add 
            DJZB.SendBz = cmbsendbz.Text       '发货备注     2014-06-29 add

            ' X counts only rows that have a product code, so arr is packed with no gaps for blank
            ' grid rows. For example, grid rows 0, 2 and 3 with codes become arr(0) to arr(2).
            X = -1
            For I = 0 To DGV.Rows.Count - 1
                OC_Curr_Cpbh = OC_DbFiledVal_Ret_StrVal(DGV.Rows(I).Cells("产品编号").Value.ToString)

                If OC_Curr_Cpbh = "" Then Continue For
                X += 1
                ReDim Preserve arr(X) : Ywdj_Mxb_Init(arr(X))
                arr(X).djbh = DJZB.Djbh : arr(X).Ywlx = "销售合同"
                arr(X).Already_SH_Flag = Dj_Sh_Flag : arr(X).Cpbh = OC_Curr_Cpbh
                arr(X).Sl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("数量").Value.ToString)
                ' The unit prices are read through FormattedValue, so the stored value is the
                ' cell's displayed text, while amounts use the raw Value.
                arr(X).Dj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("不含税单价").FormattedValue.ToString)
                arr(X).ZK = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("折扣").Value.ToString)
                arr(X).SuiLi = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("税率").Value.ToString)
                arr(X).je = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("含税金额").Value.ToString)
                arr(X).PD_ykje = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("含税单价").FormattedValue.ToString)
                arr(X).PD_Qje = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("不含税金额").Value.ToString)
                arr(X).Bz = OC_DbFiledVal_Ret_StrVal(DGV.Rows(I).Cells("备注").Value.ToString)
                '2013-09-19 重量
                arr(X).Dpzl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("单品重量").Value.ToString) '判断字符串是否为数值再选择是否要转换（20150928 change）
                arr(X).Zlxj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("重量小计").Value.ToString) '判断字符串是否为数值再选择是否要转换（20150928 change）

                '2016-03-02 add
                arr(X).YqDhRq = OC_DbFiledVal_Ret_StrVal(DGV.Rows(I).Cells("要求到货日期").Value.ToString)

            Next

            '保存单据
            If Ywdj_Add(DJZB, arr, Nothing) = False Then Return ""
            ' The history action depends on whether a source number existed ("新增单据" for new,
            ' "更改单据" for changed); the detail records formal ("正式单") or pending ("待审核").
            If Dj_Operation_History_Add("销售合同", DJZB.Djbh,
                                           IIf(Sou_djbh = "", "新增单据", "更改单据"), IIf(Dj_Sh_Flag, "正式单", "待审核")) = False Then Return ""

            '更新单据图片列表
            If ywdj_pic.ywdj_pic.ywdj_save("销售合同", TxtDjbh.Text, UC_ywdj_pic_list1) = False Then Return ""

            ' The commit comes before DJ_SH because DJ_SH opens and commits its own transaction.
            CNmain.Commit() : Tran_begin_flag = False
            '直接审核
            If DJZB.Already_SH_Flag Then If DJ_SH(DJZB.Djbh, False, False) = False Then Return ""
            Me.Cursor = Cursors.Default
            ' Storing the saved number as Sou_djbh means the next save from this form takes the
            ' edit path.
            Sou_djbh = TxtDjbh.Text
            MsgBox("保存操作完成！" & vbCrLf & vbCrLf & "单据编号:" & TxtDjbh.Text)
            If MsgBox("您现在要打印当前单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then Prn_Dj("", False, "")
            Return TxtDjbh.Text
        Catch ex As Exception
            ' The cursor is restored and the transaction rolled back; the Finally block repeats
            ' both steps for early returns that leave the transaction open.
            Me.Cursor = Cursors.Default : If Tran_begin_flag Then CNmain.Rollback()
            MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return ""
        Finally
            If IsNothing(Dr) = False Then Dr.Close()
            Me.Cursor = Cursors.Default
            If Tran_begin_flag Then CNmain.Rollback()
        End Try
    End Function

    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim Frm As New frmDgvMenu(Me, DGV, "", Nothing, Nothing) : If Frm Is Nothing OrElse Frm.IsDisposed Then Return
        Frm.Left = Control.MousePosition.X : Frm.Top = Control.MousePosition.Y
        ' Check_Qx runs again after the column-settings menu closes.
        Frm.ShowDialog() : Frm.Dispose() : Check_Qx()
    End Sub

    Private Sub BtnEdit_Click(sender As Object, e As EventArgs) Handles BtnEdit.Click
        ContextMenuStrip_Edit.Show(Control.MousePosition.X, Control.MousePosition.Y)
    End Sub

    Private Sub 查看产品ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 查看产品ToolStripMenuItem.Click
        Look_Doc()
    End Sub
    Private Sub Look_Doc()
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information) : Exit Sub
        ' The product code of the current row is passed to the product viewer.
        Sp.OPEN_window_SP_Look(DGV.Rows(DGV.CurrentRow.Index).Cells("产品编号").Value.ToString)
    End Sub

    Private Sub 插入空行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 插入空行ToolStripMenuItem.Click
        DGV.Insert_Empty_Row()
    End Sub

    Private Sub 删除选中行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 删除选中行ToolStripMenuItem.Click
        ' The totals are recomputed after rows are removed so that the total labels read later by
        ' Save_dj match the grid.
        DGV.YwDjTable.Dgv_Del_Select_Row(DGV) : Re_Cmp_HjVal()
    End Sub

    Private Sub 删除产品间的空行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 删除产品间的空行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Del_Cp_Bettwen_Empty_Row(DGV, "产品编号") : Re_Cmp_HjVal()
    End Sub

    Private Sub 删除所有空行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 删除所有空行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Del_ALL_Empty_Row(DGV, "产品编号", True) : Re_Cmp_HjVal()
    End Sub
End Class
