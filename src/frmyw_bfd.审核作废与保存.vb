' Approves, un-approves, un-voids, deletes and saves scrap documents (报废单) for this form, and
' handles the grid's menu buttons. Approval, un-approval and un-voiding each run inside a CNmain
' transaction. The steps are BeginTransaction, the stock work (Dj_Do or Dj_UnDo), a state flag
' change through Ywdj_Set_State and a history row from Dj_Operation_History_Add, with Commit only
' when all succeed. Save_dj asks whether to save as a formal or a pending document and checks
' stock only for a formal one. It then writes the header and lines through Ywdj_Add, commits, and
' approves afterwards by calling DJ_SH in a separate transaction. The form fields Sou_djbh,
' Sou_Dj_Sh_Flag and Dj_Sh_Flag carry the source number and state between these steps.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports lanrinia.MyDJ
Imports lanrinia.MyYgxx
Imports lanrinia.MyDJBH

Partial Public Class frmyw_bfd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reverses the stock effect of a scrap document: it loads its lines, checks stock with
    ''' SPKC_Check_FKC, then removes its stock rows and quantities with Sp.kcdtb_del_And_DecKcSL. It
    ''' is declared As Object but returns only Boolean values, which callers compare against False.
    ''' Work_Mode changes only the wording of the failure message. It opens no transaction itself
    ''' and relies on the one DJ_CxSH has begun on CNmain.
    ''' </summary>
    Private Function Dj_UnDo(ByVal djbh As String, _
                            Optional ByVal Work_Mode As String = "审核") _
                            As Object

        Try

            Dim MyTable As New frmFrom_djbh_in("")
            MyTable.Read_Dj(djbh, "报废单")

            ' Rec_num of -1 means no record was read for this number.
            If MyTable.Rec_num = -1 Then
                MessageBox.Show("不能找到单据:" & djbh & "'，审核失败！")
                Return False
            End If

            If Sp.SPKC_Check_FKC(MyTable.Spbh, _
                                 MyTable.SL, _
                                MyTable.Ret_ck, False) = False Then

                MessageBox.Show("单据:" & djbh & _
                                ",【" & Work_Mode & _
                                "】，操作失败！")
                Return False
            End If

            ' Rec_num is used as the upper bound, so Rec_num 2 gives three slots, indices 0 to 2;
            ' without Preserve any earlier content is discarded.
            ReDim Sp.Kcdtb_Arr(MyTable.Rec_num)

            ' Passes the product codes read from the stored document instead of a grid, the
            ' reverse of the call in Save_dj.
            If Not Check_Dgv_Cpbh_Exist(Nothing, MyTable.Spbh) Then Return False


            ' A False here returns before any state change, and the caller's transaction is then
            ' rolled back.
            If Sp.kcdtb_del_And_DecKcSL(djbh, "报废单") = False Then Return False

            Return True

        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的UnDO操作失败！" _
                             & vbCrLf & ex.Message)
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Undoes the void of a scrap document. If the document was approved before it was voided,
    ''' Dj_Do reapplies its stock effect in the same transaction that clears the void flag and adds
    ''' the history row. Any failed step returns False with the transaction rolled back.
    ''' </summary>
    Public Function Dj_CXZF(ByVal Djbh As String) As Boolean

        Dim MrsTemp As OleDbDataReader = Nothing
        Dim insavetran As Boolean = False

        Try
            'Check 主单
            If Not Ywdj_Read_State(Djbh, "报废单", "作废") Then
                MessageBox.Show("单据状态已经不是作废单据，不可以撤消作废！")
                Return False
            End If

            ' Read before the transaction begins because it decides whether stock must be
            ' reapplied.
            Dim Already_Sh As Boolean = Ywdj_Read_State(Djbh, "报废单", "已审核")

            CNmain.BeginTransaction()
            ' insavetran stays True on every early Return False below, so Finally rolls back; it
            ' is cleared only after Commit.
            insavetran = True

            If Already_Sh Then

                If Dj_Do(Djbh, "撤消作废", True) = False Then Return False
            End If

            If Not Ywdj_Set_State(Djbh, "报废单", "作废", False) Then Return False

            If Not Dj_Operation_History_Add("报废单", _
                                          Djbh, "撤消作废", "") Then Return False

            If insavetran Then CNmain.Commit()
            insavetran = False
            Return True

        Catch ex As Exception

            If insavetran Then CNmain.Rollback()
            MessageBox.Show("单据撤消作废操作失败！" & vbCrLf & ex.Message)
            Return False

        Finally
            If insavetran Then CNmain.Rollback()

            If Not IsNothing(MrsTemp) Then MrsTemp.Close()

        End Try
    End Function

    ''' <summary>
    ''' Approves a scrap document. It checks the user's right for "报废单_存为正式单" and can reject a
    ''' voided or already approved document. It then applies stock with Dj_Do and sets the approved
    ''' flag and history in one transaction. Check_FKC_Flag is passed through to Dj_Do; Save_dj
    ''' passes False for both check flags because it has already checked stock before saving.
    ''' </summary>
    Public Function DJ_SH(ByVal Djbh As String, _
                          ByVal Prompt_Sh_Select_Window_Flag As Boolean, _
                          ByVal Check_Dj_State_Flag As Boolean, _
                          ByVal Check_FKC_Flag As Boolean) As Boolean

        Dim MrsTemp As OleDbDataReader = Nothing
        Dim InsaveTran As Boolean = False

        Try


            If Not OC_Check_Ygqx("报废单_存为正式单", True, "") Then Return False

            ' With this flag False both state checks are skipped, so the caller must ensure the
            ' document is neither voided nor approved.
            If Check_Dj_State_Flag Then

                If Ywdj_Read_State(Djbh, "报废单", "作废") Then
                    MessageBox.Show("单据已被作废，不可以审核！")
                    Return False
                End If

                If Ywdj_Read_State(Djbh, "报废单", "已审核") Then
                    MessageBox.Show("单据已经是审核状态，不可以再次审核！")
                    Return False
                End If
            End If


            CNmain.BeginTransaction()
            InsaveTran = True

            If Dj_Do(Djbh, "单据审核", Check_FKC_Flag) = False Then Return False

            If Ywdj_Set_State(Djbh, "报废单", "已审核", True) = False Then Return False

            If Not Dj_Operation_History_Add("报废单", _
                                          Djbh, "审核单据", "") Then Return False

            ' Clearing InsaveTran after Commit keeps Finally from rolling back a committed
            ' transaction.
            CNmain.Commit()
            InsaveTran = False

            Return True

        Catch ex As Exception

            If InsaveTran Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If InsaveTran Then CNmain.Rollback()

            If Not IsNothing(MrsTemp) Then MrsTemp.Close()
        End Try
    End Function


    ''' <summary>
    ''' Reverses approval: the document must be approved and not voided, and the user needs the same
    ''' right used for approval. With Prompt_Flag True the user confirms first, and No returns False
    ''' before any transaction starts. Dj_UnDo then removes the stock effect and the approved flag
    ''' is cleared, in one transaction.
    ''' </summary>
    Public Function DJ_CxSH(ByVal Djbh As String, _
                            ByVal Prompt_Flag As Boolean) As Boolean

        Dim MrsTemp As OleDbDataReader = Nothing
        Dim InsaveTran As Boolean = False

        Try


            If Not OC_Check_Ygqx("报废单_存为正式单", True, "") Then Return False

            If Ywdj_Read_State(Djbh, "报废单", "作废") Then
                MessageBox.Show("单据已被作废，不可以撤消审核！")
                Return False
            End If

            If Not Ywdj_Read_State(Djbh, "报废单", "已审核") Then
                MessageBox.Show("单据已经是待审核状态，不可以撤消审核！")
                Return False
            End If

            If Prompt_Flag Then
                If MessageBox.Show("您确认要将单据:" & Djbh & "审核状态撤消吗？", "撤消审核", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                    Return False
                End If
            End If

            CNmain.BeginTransaction()
            InsaveTran = True

            ' Dj_UnDo works inside the transaction begun just above; if it fails, Finally rolls
            ' back and the approved flag stays set.
            If Dj_UnDo(Djbh, "撤消审核") = False Then Return False

            If Ywdj_Set_State(Djbh, "报废单", "已审核", False) = False Then Return False

            If Not Dj_Operation_History_Add("报废单", _
                                          Djbh, "撤消审核", "") Then Return False

            CNmain.Commit()
            InsaveTran = False

            Return True

        Catch ex As Exception

            If InsaveTran Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If InsaveTran Then CNmain.Rollback()

            If Not IsNothing(MrsTemp) Then MrsTemp.Close()
        End Try
    End Function

    ''' <summary>
    ''' Wraps the single number in a one-element array because Ywdj_Del takes a list of numbers.
    ''' </summary>
    Public Function DJ_Del(ByVal Djbh As String) As Boolean

        Dim Djbh_arr(0) As String
        Djbh_arr(0) = Djbh

        Return Ywdj_Del(Djbh_arr, "报废单", False, True, True)

    End Function

    ''' <summary>
    ''' Checks grid stock only when saving as formal (Dj_Sh_Flag True); a pending save returns True
    ''' at once. Rows with an empty product code or a zero quantity are skipped. The rest go to
    ''' SPKC_Check_FKC as two parallel arrays, for the warehouse in cmbck.
    ''' </summary>
    Private Function Check_DGV_spkc() As Boolean

        Try
            If Dj_Sh_Flag = False Then Return True

            Dim spbh_arr() As String
            Dim sl_arr() As Decimal


            Dim num As Long
            Dim i As Integer

            spbh_arr = Nothing
            sl_arr = Nothing

            ' num is the last used index, so it starts at -1. If rows 0 and 2 are kept and row 1
            ' is empty, num ends at 1 with two elements per array.
            num = -1

            For i = 0 To _
                DGV.Rows.Count - 1

                Dim Temp_cpbh As String = _
                    OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("产品编号").Value.ToString)
                Dim Temp_sl As Decimal = _
                    OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("数量").Value.ToString)

                If Temp_cpbh = "" Then Continue For
                If Temp_sl = 0 Then Continue For

                num = num + 1
                ReDim Preserve spbh_arr(num)
                spbh_arr(num) = Temp_cpbh

                ReDim Preserve sl_arr(num)
                sl_arr(num) = Temp_sl

            Next

            ' No row with both a product and a quantity means nothing to check, so the save goes
            ' on.
            If num = -1 Then Return True

            If Sp.SPKC_Check_FKC(spbh_arr, sl_arr, cmbck.Text, True) = False Then
                MessageBox.Show("库存不足,不能通过审核!")
                Return False
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show("检查库存失败!" _
                            & vbCrLf & ex.Message)
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Saves the grid as a scrap document and returns its number. It returns an empty string when a
    ''' check fails, the user cancels, or an error occurs. Checks run first, then the save-type
    ''' dialog sets Dj_Sh_Flag, then the grid stock check runs. In one transaction it replaces an
    ''' edited document or numbers a new one, writes it with Ywdj_Add and adds history. Approval
    ''' follows through DJ_SH.
    ''' </summary>
    Private Function Save_dj() As String

        Dim InSaveTran As Boolean = False
        Dim Clssp As New Class_SP
        Dim MrsTemp As OleDbDataReader = Nothing

        Try

            Dim i As Integer = -1

            If Not END_QCJZ(False) Then Return ""

            If Not Check_JZ_Date(Me.DTPrq.Value) Then Return ""

            If Not Check_Dgv_Cpbh_Exist(DGV, Nothing) Then Return ""

            Dim Dis As New Frmdjsavetype_select("报废单")

            If Dis Is Nothing OrElse Dis.IsDisposed Then
                Return ""
            End If

            ' When editing a document that was already approved, one button of the save-type
            ' dialog is hidden.
            If Sou_djbh <> "" And Sou_Dj_Sh_Flag Then Dis.btnyd.Visible = False

            Dim Sel_Ret As Integer = Dis.ShowDialog()

            Dis.Dispose()

            ' The dialog result is read as an Integer: 6 is DialogResult.Yes (save as formal) and
            ' 7 is DialogResult.No (save as pending); any other result returns "".
            Select Case Sel_Ret

                Case 6 '保存为正式单据
                    Dj_Sh_Flag = True

                Case 7 '保存单据-待审核

                    Dj_Sh_Flag = False

                Case Else
                    Return ""

            End Select

            If Not Check_DGV_spkc() Then
                Return ""
            End If

            Me.Cursor = Cursors.WaitCursor

            CNmain.BeginTransaction()
            ' Every Return "" from here until Commit leaves InSaveTran True, so Finally rolls back
            ' whatever was written.
            InSaveTran = True

            ' A non-empty Sou_djbh means an existing document is being edited; otherwise a new one
            ' is created.
            If Sou_djbh <> "" Then

                '删除单据(更改单据)
                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If

                ' The comparison ignores case, so changing only the letter case of the number
                ' skips the duplicate check.
                If Sou_djbh.ToUpper <> TxtDjbh.Text.ToUpper Then
                    If Check_Djbh_Exist_Flag("报废单", TxtDjbh.Text, -1) Then
                        MessageBox.Show("当前单据编号已经有被使用，不可以重复！")
                        Return ""
                    End If
                End If

                ' A document that was pending and is now saved as formal must not reuse a number
                ' that the call with 1 reports as already approved.
                If Sou_djbh <> "" And _
                    Not Sou_Dj_Sh_Flag And _
                    Dj_Sh_Flag Then

                    If Check_Djbh_Exist_Flag("报废单", TxtDjbh.Text, 1) Then
                        MessageBox.Show("当前单据编号已经被审核,请检查！" & _
                                            vbCrLf & vbCrLf & _
                                            "1.是否重复审核此单据" & _
                                            vbCrLf & "2.可以修改单据编号,再保存审核")
                        Return ""
                    End If
                End If

                ' An approved source document is voided with Dj_ZF before its rows are replaced.
                If Sou_Dj_Sh_Flag = True Then
                    If Not Dj_ZF(Sou_djbh) Then Return ""
                End If

                ' The rows stored under the source number (the current number when the source was
                ' approved and voided above) are deleted so Ywdj_Add can write them again.
                If Not Ywdj_Del(New String() {IIf(Sou_Dj_Sh_Flag, TxtDjbh.Text, Sou_djbh)}, "报废单", True, False, False) Then Return ""
            Else

                ' For a new document, a number already in use is replaced by a fresh one from
                ' GetORSet_New_Djbh; otherwise the typed number goes to
                ' Compute_Djbh_Lsh_And_Update_Currlsh.
                If Check_Djbh_Exist_Flag("报废单", TxtDjbh.Text, -1) Then

                    TxtDjbh.Text = GetORSet_New_Djbh("报废单", True, True)

                Else
                    Compute_Djbh_Lsh_And_Update_Currlsh("报废单", TxtDjbh.Text)

                End If

                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If
            End If


            ' Header fields come from the form's controls. The totals are copied from label texts,
            ' which Option Strict Off converts.
            Dim MyDjzb_info As New _DJStruct_Ywdj_ZB

            Ywdj_Zb_Init(MyDjzb_info)

            Dim MyDJMx_info() As _DJStruct_Ywdj_MX = Nothing

            With MyDJMx_info

                MyDjzb_info.Ywlx = "报废单"
                MyDjzb_info.Djbh = TxtDjbh.Text

                MyDjzb_info.Dwbh = ""
                MyDjzb_info.Dwlx = ""

                MyDjzb_info.ZF = Dj_ZF_Flag

                MyDjzb_info.Already_SH_Flag = Dj_Sh_Flag

                MyDjzb_info.rq = Me.DTPrq.Value
                MyDjzb_info.ck = Me.cmbck.Text


                MyDjzb_info.Jsr = CmbJsr.GetGh
                MyDjzb_info.Dj_State = cmbDj_State.Text


                ' These two fields come from the current session values, not from the form.
                MyDjzb_info.Jqbh = OC_Curr_jqbh
                MyDjzb_info.Zdr = OC_Curr_Gh

                MyDjzb_info.djbz = Me.cmbdjbz.Text

                MyDjzb_info.Hjsl = Me.LBhjsl.Text
                MyDjzb_info.Hjzl = Me.lbhjzl.Text
                MyDjzb_info.Hjcbje = Me.lbhjcb.Text

                MyDjzb_info.Scrw_Djbh = txtscrwdh.Text

                MyDjzb_info.Sendywlx = cmbsendywlx.Text
                MyDjzb_info.SendBz = cmbsendbz.Text

            End With


            ' i is the last filled line index. Only rows with a product code become lines, so
            ' zero-quantity rows are saved even though the stock check skipped them.
            i = -1
            For k As Integer = 0 To DGV.Rows.Count - 1

                Dim Temp_cpbh As String = _
                    OC_DbFiledVal_Ret_StrVal(DGV.Rows(k).Cells("产品编号").Value.ToString)
                If Temp_cpbh = "" Then Continue For

                i = i + 1
                ReDim Preserve MyDJMx_info(i)
                Ywdj_Mxb_Init(MyDJMx_info(i))


                With MyDJMx_info(i)

                    .djbh = MyDjzb_info.Djbh
                    .Ywlx = "报废单"

                    .Already_SH_Flag = Dj_Sh_Flag

                    .Cpbh = Temp_cpbh
                    .Sl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(k).Cells("数量").Value.ToString)


                    .Bz = OC_DbFiledVal_Ret_StrVal(DGV.Rows(k).Cells("备注").Value.ToString)
                    .Pc = OC_DbFiledVal_Ret_StrVal(DGV.Rows(k).Cells("批次").Value.ToString)


                    .cbdj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(k).Cells("成本单价").Value.ToString)
                    .cbje = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(k).Cells("成本金额").Value.ToString)

                    .Dpzl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(k).Cells("单品重量").Value.ToString)
                    .Zlxj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(k).Cells("重量小计").Value.ToString)


                    ' Each line's price and amount copy its cost price and cost amount.
                    .Dj = .cbdj
                    .je = .cbje

                End With

            Next


            If Not Ywdj_Add(MyDjzb_info, MyDJMx_info, Nothing) Then Return ""


            ' Sou_djbh still holds its value from before the save, so an empty one records a new
            ' document and anything else records a change; the remark reflects formal or pending.
            If Not Dj_Operation_History_Add("报废单", _
                                            MyDjzb_info.Djbh, _
                                            IIf(Sou_djbh = "", "新增单据", "更改单据"), _
                                            IIf(Dj_Sh_Flag, "正式单", "待审核")) Then Return ""

            CNmain.Commit()
            InSaveTran = False

            ' DJ_SH opens its own transaction, so it is called only after this one commits. Its
            ' state and stock checks are turned off because stock was checked before saving.
            If MyDjzb_info.Already_SH_Flag Then
                If Not DJ_SH(MyDjzb_info.Djbh, False, False, False) Then
                    Return ""
                End If
            End If


            Me.Cursor = Cursors.Default

            ' Storing the saved number as the source makes the next save on this form an edit of
            ' this document.
            Sou_djbh = TxtDjbh.Text
            MsgBox("保存操作完成！" & vbCrLf & vbCrLf & _
                                "单据编号:" & TxtDjbh.Text)

            Dim Dret As MsgBoxResult = MsgBox("您现在要打印当前单据吗？", _
                                            MsgBoxStyle.YesNo)

            If Dret = vbYes Then
                '打印单据

                If MyDjzb_info.Already_SH_Flag Then
                    ' For an approved document, grid stock quantities are refreshed for the
                    ' warehouse before printing.
                    DGV.YwDjTable.Re_Fill_Kcsl(cmbck.Text, DGV)
                End If


                Prn_Dj("", False, "")

            End If

            Return TxtDjbh.Text

        Catch ex As Exception


            Me.Cursor = Cursors.Default

            If InSaveTran Then CNmain.Rollback()
            MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)

            Return ""

        Finally

            If Not IsNothing(MrsTemp) Then MrsTemp.Close()

            Me.Cursor = Cursors.Default

            If InSaveTran Then CNmain.Rollback()

        End Try

    End Function

    ''' <summary>
    ''' Opens the grid settings menu at the mouse position and re-applies permissions with Check_Qx
    ''' after it closes.
    ''' </summary>
    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click

        Dim DIS As New frmDgvMenu(Me, Me.DGV, "", Nothing, Nothing)

        If DIS Is Nothing OrElse DIS.IsDisposed Then
            Exit Sub
        End If

        DIS.Left = MousePosition.X
        DIS.Top = MousePosition.Y

        DIS.ShowDialog()

        DIS.Dispose()

        Me.Check_Qx()


    End Sub

    Private Sub BtnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEdit.Click
        ' Shows the edit menu at the mouse position; its items are handled by the methods below.
        Me.ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub 查看产品ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 查看产品ToolStripMenuItem.Click

        Look_Doc()

    End Sub

    ''' <summary>
    ''' Opens the product view for the current row's product code; without a current row it only
    ''' shows a hint.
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
        Me.DGV.YwDjTable.Dgv_Del_Select_Row(DGV)
        ' The totals are recomputed after each deletion, so the labels that Save_dj copies into
        ' the header match the grid.
        Re_Cmp_HjVal()
    End Sub

    Private Sub 删除产品间的空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除产品间的空行ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Del_Cp_Bettwen_Empty_Row(DGV, "产品编号")
        Re_Cmp_HjVal()
    End Sub


    Private Sub 删除所有空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除所有空行ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Del_ALL_Empty_Row(DGV, "产品编号", True)
        Re_Cmp_HjVal()
    End Sub

    ''' <summary>
    ''' Imports rows into the grid. MyIndata is handed to frmIn_Data, and only when the dialog ends
    ''' with OK are rows added starting at the current row index.
    ''' </summary>
    Private Sub 导入ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导入ToolStripMenuItem.Click
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub


        Dim MyIndata As New Class_MyInData

        Dim Dis As New frmIn_Data("报废单", MyIndata)

        '不停靠
        Dis.Left = MousePosition.X
        Dis.Top = MousePosition.Y - 30


        ' Keeps the dialog on screen. For example, with a screen 1080 high and a dialog 400 high
        ' placed at 900, the bottom would be at 1300, so Top becomes 1080 - 400 - 50 = 630.
        If (Dis.Top + Dis.Height > Screen.PrimaryScreen.Bounds.Height) Then Dis.Top = Screen.PrimaryScreen.Bounds.Height - Dis.Height - 50

        Dim Dlg_Result As DialogResult = Dis.ShowDialog()
        Dis.Dispose()
        If Dlg_Result <> DialogResult.OK Then Exit Sub

        导入增加行(Me.DGV.CurrentRow.Index, MyIndata, True)

    End Sub

End Class
