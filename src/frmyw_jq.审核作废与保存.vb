' Holds the state-changing and saving routines of the frmyw_jq form, plus the handlers for its
' grid edit menu. DJ_SH, DJ_CxSH and Dj_CXZF share one pattern: check the document's flags with
' Ywdj_Read_State, begin a transaction on CNmain, run Dj_Do or Dj_UnDo, flip the flag with
' Ywdj_Set_State, add an operation history entry, then commit. Any False return after
' BeginTransaction leaves TranFlag True, so the Finally block rolls back. Save_dj validates the
' form and asks for the save type, then replaces any earlier copy stored under Sou_djbh. It writes
' the header and detail rows built from DGV and commits, then calls DJ_SH in a separate
' transaction when a formal save was chosen.
Imports System.Management
Imports lanrinia.MyDJBH.Mdl_单据编号
Imports lanrinia.MyJC.Mdl_Kh_Gys_Info
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Imports lanrinia.MyStruDef
Imports lanrinia.MyPub
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyFileProg

Partial Public Class frmyw_jq
    Inherits System.Windows.Forms.Form


#Region "定义的相关单据操作函数"


#Region "撤消作废"
    ''' <summary>
    ''' Lifts the "作废" flag from document Djbh, and refuses with a message when the document is not
    ''' currently "作废". If it is also "已审核", Dj_Do runs with "撤消作废" inside the same transaction
    ''' before the flag is cleared, so the document's effects and its flag commit or roll back
    ''' together.
    ''' </summary>
    Public Function Dj_CXZF(ByVal Djbh As String) As Boolean
        Dim Dr_tb As OleDb.OleDbDataReader = Nothing
        Dim TranFlag As Boolean = False

        Try

            Dim SH_Flag As Boolean
            If Ywdj_Read_State(Djbh, DjYwlx, "作废") = False Then
                MessageBox.Show("单据状态已经不是作废单据，不可以撤消作废！")
                Return False
            End If

            ' Read before the transaction opens, because it decides whether Dj_Do has to run at
            ' all.
            SH_Flag = Ywdj_Read_State(Djbh, DjYwlx, "已审核")


            ' The transaction starts only after the state checks pass, so the early returns above
            ' have nothing to roll back.
            CNmain.BeginTransaction()
            TranFlag = True

            If SH_Flag Then
                If Dj_Do(Djbh, "撤消作废", True) = False Then
                    Return False
                End If

            End If


            If Ywdj_Set_State(Djbh, DjYwlx, "作废", False) = False Then
                Return False
            End If

            If Dj_Operation_History_Add(DjYwlx, Djbh, "撤消作废", "") = False Then
                Return False
            End If

            ' TranFlag is cleared right after Commit, so the Finally block does not roll back a
            ' transaction that has already committed.
            If TranFlag Then CNmain.Commit()

            TranFlag = False


            Return True
        Catch ex As Exception
            If TranFlag Then CNmain.Rollback()
            MessageBox.Show("单据撤消作废操作失败！" + vbCrLf + ex.Message)
            Return False
        Finally
            If TranFlag Then CNmain.Rollback()
            If IsNothing(Dr_tb) = False Then Dr_tb.Close()
        End Try

    End Function
#End Region


#Region "单据审核,自行控制事务"
    ''' <summary>
    ''' Requires the employee permission DjYwlx &amp; "_存为正式单". Check_Dj_State_Flag = False skips
    ''' the "作废" and "已审核" refusals; Save_dj passes False because it has just written the document
    ''' with Already_SH_Flag set. Check_FKC_Flag goes straight to Dj_Do.
    ''' </summary>
    Public Function DJ_SH(ByVal Djbh As String, ByVal Prompt_Sh_Select_Window_Flag As Boolean, ByVal Check_Dj_State_Flag As Boolean, ByVal Check_FKC_Flag As Boolean) As Boolean
        Dim Dr_tb As OleDb.OleDbDataReader = Nothing
        Dim TranFlag As Boolean = False

        Try
            If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(DjYwlx & "_存为正式单", True, "") = False Then
                Return False
            End If


            If Check_Dj_State_Flag Then
                If Ywdj_Read_State(Djbh, DjYwlx, "作废") Then
                    MessageBox.Show("单据已被作废，不可以审核！")
                    Return False
                End If

                If Ywdj_Read_State(Djbh, DjYwlx, "已审核") Then
                    MessageBox.Show("单据已经是审核状态，不可以再次审核！")
                    Return False
                End If
            End If

            CNmain.BeginTransaction()
            TranFlag = True

            ' Dj_Do with "审核" runs before the flag is set. If it fails, the return leaves TranFlag
            ' True, and Finally rolls back whatever it wrote.
            If Dj_Do(Djbh, "审核", Check_FKC_Flag) = False Then
                Return False
            End If


            If Ywdj_Set_State(Djbh, DjYwlx, "已审核", True) = False Then
                Return False
            End If

            If MyProg.Mdl_公共子程序.Dj_Operation_History_Add(DjYwlx, Djbh, "审核单据", "") = False Then
                Return False
            End If

            CNmain.Commit()
            TranFlag = False

            Return True
        Catch ex As Exception
            If TranFlag Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" + vbCrLf + ex.Message)
            Return False
        Finally
            If TranFlag Then CNmain.Rollback()
            If IsNothing(Dr_tb) = False Then Dr_tb.Close()
        End Try

    End Function
#End Region

#Region "单据撤消审核"
    ''' <summary>
    ''' Needs the same permission as DJ_SH. It is refused when the document is "作废" or not "已审核".
    ''' With Prompt_Flag, answering No to the confirmation exits before any transaction is opened.
    ''' </summary>
    Public Function DJ_CxSH(ByVal Djbh As String, ByVal Prompt_Flag As Boolean) As Boolean
        Dim Dr_tb As OleDb.OleDbDataReader = Nothing
        Dim TranFlag As Boolean = False

        Try
            If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(DjYwlx & "_存为正式单", True, "") = False Then
                Return False
            End If


            If Ywdj_Read_State(Djbh, DjYwlx, "作废") Then
                MessageBox.Show("单据已被作废，不可以撤消审核！")
                Return False
            End If

            If Ywdj_Read_State(Djbh, DjYwlx, "已审核") = False Then
                MessageBox.Show("单据已经是待审核状态，不可以撤消审核！")
                Return False
            End If

            If Prompt_Flag Then
                If MessageBox.Show("您确认要将单据:" & Djbh & "审核状态撤消吗？", "撤消审核", MessageBoxButtons.YesNo) = DialogResult.No Then
                    Return False
                End If
            End If

            CNmain.BeginTransaction()
            TranFlag = True

            ' Dj_UnDo reverses the audit effects first. The "已审核" flag is cleared only after that
            ' succeeds, inside the same transaction.
            If Dj_UnDo(Djbh, "撤消审核") = False Then
                Return False
            End If

            If Ywdj_Set_State(Djbh, DjYwlx, "已审核", False) = False Then
                Return False
            End If


            If MyProg.Mdl_公共子程序.Dj_Operation_History_Add(DjYwlx, Djbh, "撤消审核", "") = False Then
                Return False
            End If

            CNmain.Commit()
            TranFlag = False

            Return True
        Catch ex As Exception
            If TranFlag Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" + vbCrLf + ex.Message)
            Return False
        Finally
            If TranFlag Then CNmain.Rollback()
            If IsNothing(Dr_tb) = False Then Dr_tb.Close()
        End Try

    End Function
#End Region

#Region "单据的删除函数"
    ''' <summary>
    ''' Ywdj_Del takes an array of numbers, so the single Djbh is wrapped in a one-element array.
    ''' Its flags (False, True, True) differ from the (True, False, False) that Save_dj passes when
    ''' it replaces an edited document.
    ''' </summary>
    Public Function DJ_Del(ByVal Djbh As String) As Boolean
        Dim Djbhs(0) As String
        Djbhs(0) = Djbh
        Return Ywdj_Del(Djbhs, DjYwlx, False, True, True)
    End Function
#End Region



#End Region

#Region "保存单据"
    '检查表格中的现有库存量
    Private Function Check_DGV_spkc() As Boolean
        Try
            Dim Cp_Array() As String = Nothing
            Dim Sl_Array() As Decimal = Nothing

            ' Only a formal save (Dj_Sh_Flag, set by the save-type dialog in Save_dj) needs the
            ' stock check; a draft always passes.
            If Me.Dj_Sh_Flag = False Then
                Return True
            End If
            ' "借入" and "借出还回" documents skip the stock check entirely.
            Select Case Me.DjYwlx
                Case "借入", "借出还回"
                    Return True
            End Select

            Select Case Me.DjYwlx
                Case "借出", "借入还回"

            End Select


            ' Rows with no product or zero quantity are skipped. Index counts the kept rows, and
            ' ReDim Preserve grows both arrays together so they stay parallel. Example: rows
            ' (A,5), ("",3), (B,0), (C,2) give Cp_Array {A,C}, Sl_Array {5,2}, Index 1.
            Dim Index As Long = -1
            For I As Integer = 0 To Me.DGV.Rows.Count - 1
                Dim Cpbh As String = OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows(I).Cells("产品编号").Value.ToString)
                Dim Sl As Decimal = OC_DbFiledVal_Ret_DecimalVal(Me.DGV.Rows(I).Cells("数量").Value.ToString)

                If Cpbh = "" Then Continue For
                If Sl = 0 Then Continue For


                Index += 1
                ReDim Preserve Cp_Array(Index), Sl_Array(Index)
                Cp_Array(Index) = Cpbh
                Sl_Array(Index) = Sl
            Next

            ' When no row qualifies, there is nothing to check and Sp is not called.
            If Index = -1 Then Return True

            ' Quantities are checked against the warehouse currently chosen in cmbck.
            If Sp.SPKC_Check_FKC(Cp_Array, Sl_Array, cmbck.Text, True) = False Then
                MessageBox.Show("库存不足,不能通过审核!")
                Return False
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show("检查库存失败!" & vbCrLf & ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns the saved document number, or "" on any validation failure, cancel or exception;
    ''' callers should read "" as not saved.
    ''' </summary>
    Private Function Save_dj() As String

        Dim TranFlag As Boolean = False
        Dim Dr_tb As OleDb.OleDbDataReader = Nothing

        Dim Sp As New Class_SP


        Try
            Dim Mx_Index As Integer = -1



            ' These gates run before any dialog or transaction, so each early return leaves no
            ' state behind.
            If END_QCJZ(False) = False Then
                Return ""
            End If

            If Check_JZ_Date(DTPrq.Value) = False Then
                Return ""
            End If

            If Check_Dgv_Cpbh_Exist(DGV, Nothing) = False Then
                Return ""
            End If


            ' The dialog result sets the save type: Yes gives a formal save (Dj_Sh_Flag True), No
            ' gives a draft, anything else cancels. When the loaded document was already audited,
            ' btnyd is hidden.
            Dim WWW As New Frmdjsavetype_select(DjYwlx)
            If WWW Is Nothing OrElse WWW.IsDisposed Then Return ""

            If Sou_djbh <> "" And Sou_Dj_Sh_Flag = True Then
                WWW.btnyd.Visible = False
            End If

            Dim Dlg_Result As DialogResult = WWW.ShowDialog()
            WWW.Dispose()
            Select Case Dlg_Result
                Case vbYes
                    Me.Dj_Sh_Flag = True
                Case vbNo
                    Me.Dj_Sh_Flag = False
                Case Else
                    Return ""
            End Select

            ' Must come after the dialog, because Check_DGV_spkc depends on the Dj_Sh_Flag just
            ' chosen.
            If Check_DGV_spkc() = False Then
                Return ""
            End If

            Me.Cursor = Cursors.WaitCursor
            CNmain.BeginTransaction()
            TranFlag = True

            ' A non-empty Sou_djbh means an existing document is being edited. The number may be
            ' changed, but a changed number, compared case-insensitively, must not already be in
            ' use.
            If Sou_djbh <> "" Then
                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If
                If Sou_djbh.ToUpper <> TxtDjbh.Text.ToUpper Then
                    If Check_Djbh_Exist_Flag(DjYwlx, TxtDjbh.Text, -1L) Then
                        MessageBox.Show("当前单据编号已经有被使用，不可以重复！")
                        Return ""
                    End If
                End If
                ' When a draft is being turned into a formal save, the number is also checked with
                ' the 1L argument; a hit there is reported as already audited.
                If Sou_djbh <> "" And Sou_Dj_Sh_Flag = False And Me.Dj_Sh_Flag Then
                    If Check_Djbh_Exist_Flag(DjYwlx, TxtDjbh.Text, 1L) Then
                        MessageBox.Show("当前单据编号已经被审核,请检查！" + vbCrLf + vbCrLf + _
                                        "1.是否重复审核此单据" + vbCrLf + _
                                        "2.可以修改单据编号,再保存审核")
                        Return ""
                    End If
                End If

                ' An originally audited document is voided through Dj_ZF first, in this
                ' transaction, before its rows are deleted and written again.
                If Sou_Dj_Sh_Flag Then
                    If Dj_ZF(Sou_djbh) = False Then
                        Return ""
                    End If
                End If


                Dim Djbhs(0) As String
                Djbhs(0) = Sou_djbh
                ' Existing rows under the original number are removed first so Ywdj_Add can insert them
                ' afresh.
                If Ywdj_Del(Djbhs, DjYwlx, True, False, False) = False Then
                    Return ""
                End If
            Else
                ' For a new document, a number that is already taken is replaced with one from
                ' GetORSet_New_Djbh. Otherwise the typed number is passed to
                ' Compute_Djbh_Lsh_And_Update_Currlsh.
                If Check_Djbh_Exist_Flag(DjYwlx, TxtDjbh.Text, -1L) Then
                    TxtDjbh.Text = GetORSet_New_Djbh(DjYwlx, True, True)
                Else
                    Compute_Djbh_Lsh_And_Update_Currlsh(DjYwlx, TxtDjbh.Text)
                End If

                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If
            End If


            ' The header is filled from the form controls. Totals are parsed from label text with
            ' CType, which throws on non-numeric text; that sends control to Catch and a rollback.
            Dim Zb As _DJStruct_Ywdj_ZB = Nothing

            Ywdj_Zb_Init(Zb)

            Dim Mx() As _DJStruct_Ywdj_MX = Nothing

            Zb.Ywlx = DjYwlx
            Zb.Djbh = TxtDjbh.Text
            Zb.Dwbh = Me.cmbjqr.Text
            Zb.Dwlx = ""

            Zb.ZF = Me.Dj_ZF_Flag
            Zb.Already_SH_Flag = Me.Dj_Sh_Flag

            Zb.rq = Me.DTPrq.Value
            Zb.ck = Me.cmbck.Text
            Zb.Jsr = Me.CmbJsr.GetGh
            Zb.Dj_State = Me.cmbDj_State.Text
            Zb.Llr = ""

            Zb.Jqbh = OC_Curr_jqbh
            Zb.Zdr = OC_Curr_Gh
            Zb.djbz = Me.cmbdjbz.Text

            Zb.Hjsl = CType(LBhjsl.Text, Decimal)
            Zb.Hjzl = CType(Me.lbhjzl.Text, Decimal)

            Zb.Hjcbje = CType(Me.lbhjcb.Text, Decimal)


            ' Only rows with a product become detail rows. Unlike the stock check, zero-quantity
            ' rows are kept.
            Mx_Index = -1
            For Cnt_Hs As Integer = 0 To Me.DGV.Rows.Count - 1
                Dim Cpbh As String = OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows(Cnt_Hs).Cells("产品编号").Value.ToString)

                If Cpbh = "" Then
                    Continue For
                End If

                Mx_Index += 1

                ReDim Preserve Mx(Mx_Index)

                Ywdj_Mxb_Init(Mx(Mx_Index))
                Mx(Mx_Index).djbh = Zb.Djbh
                Mx(Mx_Index).Ywlx = DjYwlx

                Mx(Mx_Index).Already_SH_Flag = Dj_Sh_Flag

                Mx(Mx_Index).Cpbh = Cpbh
                Mx(Mx_Index).Sl = OC_DbFiledVal_Ret_DecimalVal(Me.DGV.Rows(Cnt_Hs).Cells("数量").Value.ToString)
                Mx(Mx_Index).Bz = OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows(Cnt_Hs).Cells("备注").Value.ToString)
                Mx(Mx_Index).Pc = OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows(Cnt_Hs).Cells("批次").Value.ToString)

                Mx(Mx_Index).cbdj = OC_DbFiledVal_Ret_DecimalVal(Me.DGV.Rows(Cnt_Hs).Cells("成本单价").Value.ToString)
                Mx(Mx_Index).cbje = OC_DbFiledVal_Ret_DecimalVal(Me.DGV.Rows(Cnt_Hs).Cells("成本金额").Value.ToString)
                Mx(Mx_Index).Dpzl = OC_DbFiledVal_Ret_DecimalVal(Me.DGV.Rows(Cnt_Hs).Cells("单品重量").Value.ToString)
                Mx(Mx_Index).Zlxj = OC_DbFiledVal_Ret_DecimalVal(Me.DGV.Rows(Cnt_Hs).Cells("重量小计").Value.ToString)


                ' Dj and je are copied from the cost price and cost amount, so the document's
                ' price and amount equal its cost.
                Mx(Mx_Index).Dj = Mx(Mx_Index).cbdj
                Mx(Mx_Index).je = Mx(Mx_Index).cbje


                Mx(Mx_Index).Bzq = OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows(Cnt_Hs).Cells("保质期").Value.ToString)
                Mx(Mx_Index).Scrq = OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows(Cnt_Hs).Cells("生产日期").Value.ToString)
                Mx(Mx_Index).Dqrq = OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows(Cnt_Hs).Cells("到期日期").Value.ToString)

            Next

            If Ywdj_Add(Zb, Mx, Nothing) = False Then
                Return ""
            End If

            ' History records "新增单据" or "更改单据" depending on Sou_djbh, tagged "正式单" or "待审核" by the
            ' save type.
            If MyProg.Mdl_公共子程序.Dj_Operation_History_Add(DjYwlx, Zb.Djbh, IIf(Sou_djbh = "", "新增单据", "更改单据"), IIf(Dj_Sh_Flag, "正式单", "待审核")) = False Then
                Return ""
            End If

            ' Pictures are saved inside the same transaction, so a picture failure also undoes the
            ' header and rows.
            If ywdj_pic.ywdj_pic.ywdj_save(DjYwlx, TxtDjbh.Text, UC_ywdj_pic_list1) = False Then
                Return ""
            End If

            ' The commit must come before DJ_SH, because DJ_SH begins its own transaction on
            ' CNmain. If DJ_SH then fails, the committed save stays in place and "" is returned.
            CNmain.Commit()
            TranFlag = False


            If Zb.Already_SH_Flag Then
                If DJ_SH(Zb.Djbh, False, False, False) = False Then
                    Return ""
                End If
            End If


            Me.Cursor = Cursors.Default

            ' Updating Sou_djbh makes the next save from this form count as an edit of the number
            ' just saved.
            Sou_djbh = TxtDjbh.Text
            MsgBox("保存操作完成！" + vbCrLf + vbCrLf + "单据编号:" + TxtDjbh.Text)

            If MsgBox("您现在要打印当前单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If Zb.Already_SH_Flag Then
                    ' For a formal save, the grid's stock quantities are refilled from cmbck's
                    ' warehouse before printing.
                    Me.DGV.YwDjTable.Re_Fill_Kcsl(Me.cmbck.Text, DGV)
                End If
                Prn_Dj("", False, "")
            End If

            Return TxtDjbh.Text

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            If TranFlag Then CNmain.Rollback()

            MsgBox("单据保存失败！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)

            Return ""
        Finally
            If IsNothing(Dr_tb) = False Then Dr_tb.Close()
            Me.Cursor = Cursors.Default
            If TranFlag Then CNmain.Rollback()
        End Try

    End Function

#End Region



#Region "创建新的菜单"
    ''' <summary>
    ''' Opens the grid menu dialog modally at the cursor. Check_Qx runs again after the dialog
    ''' closes.
    ''' </summary>
    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim WWW As New frmDgvMenu(Me, Me.DGV, "", Nothing, Nothing)
        If WWW Is Nothing OrElse WWW.IsDisposed Then Exit Sub

        WWW.Left = MousePosition.X
        WWW.Top = MousePosition.Y
        WWW.ShowDialog()
        WWW.Dispose()

        Check_Qx()

    End Sub

    Private Sub BtnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEdit.Click
        Me.ContextMenuStrip_Edit.Show(Windows.Forms.Control.MousePosition.X, Windows.Forms.Control.MousePosition.Y)
    End Sub

    Private Sub 查看产品ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 查看产品ToolStripMenuItem.Click
        Look_Doc()
    End Sub

    ''' <summary>
    ''' Needs a current row, and opens the product view for that row's 产品编号 cell.
    ''' </summary>
    Private Sub Look_Doc()
        If Me.DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information)
            Exit Sub
        End If

        Sp.OPEN_window_SP_Look(Me.DGV.Rows(Me.DGV.CurrentRow.Index).Cells("产品编号").Value.ToString)
    End Sub

    Private Sub 插入空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 插入空行ToolStripMenuItem.Click
        Me.DGV.Insert_Empty_Row()
    End Sub

    Private Sub 删除选中行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除选中行ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Del_Select_Row(Me.DGV)
        ' Re_Cmp_HjVal recomputes the total labels, which Save_dj later parses into Hjsl, Hjzl and
        ' Hjcbje; skipping it would save stale totals.
        Re_Cmp_HjVal()
    End Sub

    Private Sub 删除产品间的空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除产品间的空行ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Del_Cp_Bettwen_Empty_Row(Me.DGV, "产品编号")
        Re_Cmp_HjVal()
    End Sub

    Private Sub 删除所有空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除所有空行ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Del_ALL_Empty_Row(Me.DGV, "产品编号", True)
        Re_Cmp_HjVal()
    End Sub

    ''' <summary>
    ''' Needs a current row, which becomes the insertion point. frmIn_Data fills MyDr, and only an
    ''' OK result goes on to 导入增加行.
    ''' </summary>
    Private Sub 导入ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导入ToolStripMenuItem.Click
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim MyDr As New Class_MyInData

        Dim WW0 As New frmIn_Data(Me.DjYwlx, MyDr)

        WW0.Left = MousePosition.X
        WW0.Top = MousePosition.Y - 30
        ' Keeps the dialog on screen: with height 400, screen height 1080 and mouse Y 900, Top
        ' starts at 870, and 870+400 > 1080, so Top becomes 1080-400-50 = 630.
        If WW0.Top + WW0.Height > Screen.PrimaryScreen.Bounds.Height Then
            WW0.Top = Screen.PrimaryScreen.Bounds.Height - WW0.Height - 50
        End If
        Dim Dlg_Result As DialogResult = WW0.ShowDialog()
        WW0.Dispose()
        If Dlg_Result <> Windows.Forms.DialogResult.OK Then Exit Sub

        Me.导入增加行(Me.DGV.CurrentRow.Index, MyDr, True)
    End Sub

#End Region

End Class
