Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyDJ
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Imports lanrinia.MyYgxx
Imports lanrinia.MyDJBH
Imports lanrinia.MyDJBH.Mdl_单据编号

Partial Public Class frmyw_xtzhd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The same event args are passed on, so anything frmkcdb_FormClosing sets on them, such as
    ''' Cancel, applies to this form's close.
    ''' </summary>
    Private Sub frmyw_xtzhd_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        frmkcdb_FormClosing(sender, e)
    End Sub

    Private Sub BtnSelect_yggh_jsr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_yggh_jsr.Click
        ' Select_gh receives the handler's current job number, and whatever it returns is written
        ' back into CmbJsr with SetGh.
        CmbJsr.SetGh(Select_gh(CmbJsr.GetGh))
    End Sub

    ''' <summary>
    ''' The grid the user worked in last; the row menu acts on it. DGVq until DGVh takes the focus.
    ''' </summary>
    Private Function Edit_Dgv() As DataGridViewYwDj
        ' With this fallback, the row-menu handlers that call Edit_Dgv always get a grid, even
        ' before either grid has had the focus.
        If Cur_Dgv Is Nothing Then Cur_Dgv = DGVq
        Return Cur_Dgv
    End Function

    ''' <summary>
    ''' Checks one grid before saving: no product twice, and every entered line above 0.
    ''' Returns the number of product lines, or -1 when a check fails.
    ''' </summary>
    Private Function Check_Save_Dgv(ByVal G As DataGridViewYwDj, ByVal Title As String) As Integer
        ' A True result means some code appears more than once in the 产品编号 column. The grid is
        ' then rejected before any quantity is read.
        If Check_DGV_Re_Record("形态转换单", G, "产品编号") Then
            MessageBox.Show(Title & "中不能有相同的产品重复录入，请合并为一行！")
            Return -1
        End If
        Dim N As Integer = 0
        For Each Row As DataGridViewRow In G.Rows
            ' Rows with an empty product code are skipped. Blank rows therefore neither fail the
            ' check nor add to the count N.
            If Row.Cells("产品编号").Value.ToString = "" Then Continue For
            Dim Sl As Decimal = 0
            ' A quantity that is not numeric leaves Sl at 0. An empty cell or text such as "abc"
            ' then fails the check below, just like an entered 0. Under Option Strict Off the
            ' numeric string converts to Decimal implicitly.
            If IsNumeric(Row.Cells("数量").Value.ToString) Then Sl = Row.Cells("数量").Value.ToString
            If Sl <= Decimal.Zero Then
                ' Row.Index is zero-based, so adding 1 gives the line number the user sees. The
                ' check stops at the first bad row.
                MessageBox.Show(Title & "第 " & (Row.Index + 1) & " 行的产品的数量要求大于0！")
                Return -1
            End If
            N += 1
        Next
        ' N counts only filled and valid lines. For example, four rows with two filled, each with
        ' quantity 1 or more, return 2.
        Return N
    End Function

    ''' <summary>
    ''' The checks run in a fixed order, and the first one that fails shows its message and returns
    ''' False. Any exception also returns False. BtnSave_Click calls this before Save_dj and stops
    ''' when it fails.
    ''' </summary>
    Private Function Check_Save() As Boolean
        Try
            If TxtDjbh.Text = "" Then
                MessageBox.Show("请先录入单据编号！")
                Return False
            End If
            If Not Check_Gh_Exist(CmbJsr.GetGh) Then
                MessageBox.Show("经手人工号不存在，请检查！")
                Return False
            End If
            ' The -1 result stands for a failed grid check, which keeps it apart from an empty
            ' grid. An empty grid returns 0 and is refused by the combined test below.
            Dim Nq As Integer = Check_Save_Dgv(DGVq, "转换前产品")
            If Nq = -1 Then Return False
            Dim Nh As Integer = Check_Save_Dgv(DGVh, "转换后产品")
            If Nh = -1 Then Return False
            ' A conversion consumes at least one product and makes at least one.
            If Nq = 0 Or Nh = 0 Then
                MessageBox.Show("转换前和转换后都要录入产品清单，不能保存！")
                Return False
            End If
            If cmbck.Text = "" Then
                MessageBox.Show("仓库不能为空！")
                Return False
            End If
            ' A non-empty warehouse text is also passed with cmbck to Check_CMB_samp_strval, and
            ' the save is refused when that returns False.
            If Not Check_CMB_samp_strval(cmbck, cmbck.Text) Then
                MessageBox.Show("仓库不存在!")
                Return False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("检测保存条件时出错！" & vbNewLine & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Books the conversion: the lines stored with a negative quantity (转换前) leave the warehouse
    ''' and the positive ones (转换后) enter it, each as a stock movement under the voucher.
    ''' </summary>
    Private Function Dj_Do(ByVal djbh As String, Optional ByVal Work_Mode As String = "单据审核", Optional ByVal Check_FKC_Flag As Boolean = True)
        Try
            ' Dd loads the stored voucher, not the form. Rec_num is the highest line index: the
            ' loops below run 0 To Rec_num, and -1 means no lines were read.
            Dim Dd As New frmFrom_djbh_in("")
            Dd.Read_Dj(djbh, "形态转换单")
            If Dd.Rec_num = -1 Then
                MessageBox.Show("不能找到单据:" & djbh & "'，审核失败！")
                Return False
            End If
            ' The product codes of the stored lines are checked with Check_Dgv_Cpbh_Exist. A
            ' failure returns False without a message from this method.
            If Not Check_Dgv_Cpbh_Exist(Nothing, Dd.Spbh) Then Return False

            If Check_FKC_Flag Then
                ' Only the consumed lines take stock out, so only they are checked.
                Dim Out_Cpbh() As String = Nothing
                Dim Out_Sl() As Decimal = Nothing
                ' n stays -1 until a consumed line is found, so n >= 0 after the loop means there
                ' is at least one line to check. For example, SL values {-5, -2, 3} give Out_Cpbh
                ' with two codes and Out_Sl {5, 2}, and the 3 is skipped.
                Dim n As Integer = -1
                For j As Integer = 0 To Dd.Rec_num
                    If Dd.SL(j) >= 0 Then Continue For
                    n += 1
                    ReDim Preserve Out_Cpbh(n) : Out_Cpbh(n) = Dd.Spbh(j)
                    ' The quantity is negated so the stock check receives the positive amount that
                    ' leaves the warehouse.
                    ReDim Preserve Out_Sl(n) : Out_Sl(n) = -Dd.SL(j)
                Next
                If n >= 0 Then
                    ' The warehouse used is Dd.Ret_ck, the one stored on the voucher, not the text
                    ' currently in cmbck.
                    If Not Sp.SPKC_Check_FKC(Out_Cpbh, Out_Sl, Dd.Ret_ck, True) Then
                        MessageBox.Show("单据:" & djbh & ",【" & Work_Mode & "】，操作失败！")
                        Return False
                    End If
                End If
            End If

            ' ReDim without Preserve gives a fresh array with one slot per stored line, consumed
            ' and produced alike. Sp.Kcdtb_Arr lives on Sp, so each call overwrites what the last
            ' one left.
            ReDim Sp.Kcdtb_Arr(Dd.Rec_num)
            For j As Integer = 0 To Dd.Rec_num
                Sp.Kcdtb_Arr(j).Ywlx = "形态转换单"
                Sp.Kcdtb_Arr(j).Djbh = djbh
                ' A conversion has no counterpart unit, so the three unit fields are set empty.
                Sp.Kcdtb_Arr(j).Dwlx = ""
                Sp.Kcdtb_Arr(j).Dwlx_dwbh = ""
                Sp.Kcdtb_Arr(j).Dwlx_dwmc = ""
                Sp.Kcdtb_Arr(j).Rq = Dd.Ret_Rq
                Sp.Kcdtb_Arr(j).Ck = Dd.Ret_ck
                Sp.Kcdtb_Arr(j).Cpbh = Dd.Spbh(j)
                ' The stored sign already says whether the line goes out or in.
                Sp.Kcdtb_Arr(j).Sl = Dd.SL(j)
                Sp.Kcdtb_Arr(j).Dj = Dd.Dj(j)
                Sp.Kcdtb_Arr(j).Je = Dd.JE(j)
                ' Cost price and cost amount copy the line's price and amount. Save_Dgv_Mx already
                ' set those from the 成本单价 and 成本金额 columns, with the sign applied to the amount.
                Sp.Kcdtb_Arr(j).Cbdj = Sp.Kcdtb_Arr(j).Dj
                Sp.Kcdtb_Arr(j).Cbje = Sp.Kcdtb_Arr(j).Je
                ' The movement is booked under the voucher's stored maker, Ret_ZDR, not under the
                ' handler in CmbJsr.
                Sp.Kcdtb_Arr(j).Gh = Dd.Ret_ZDR
                Sp.Kcdtb_Arr(j).Jqbh = Dd.Ret_Jqbh
                Sp.Kcdtb_Arr(j).PC = Dd.PC(j)
                ' Lines are written and their stock adjusted one at a time. When one fails, the
                ' earlier lines are already written. DJ_SH and Dj_CXZF call this inside a
                ' transaction and roll back when False comes back.
                If Not Sp.kcdtb_add_And_AddKcSL(Sp.Kcdtb_Arr(j)) Then Return False
            Next
            Return True
        Catch ex As Exception
            ' An exception here is turned into False after the message. The caller then sees an
            ' ordinary failure, and its Finally rolls back.
            MessageBox.Show("【" & djbh & "】 的DO操作失败！" & vbNewLine & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Takes the conversion back: its stock movements are removed and their quantities reversed.
    ''' The products it made must still be in stock.
    ''' </summary>
    Private Function Dj_UnDo(ByVal djbh As String, Optional ByVal Work_Mode As String = "撤消审核")
        Try
            Dim Dd As New frmFrom_djbh_in("")
            ' Dd reads the stored voucher, so the reversal follows what was saved and not what the
            ' form currently shows.
            Dd.Read_Dj(djbh, "形态转换单")
            If Dd.Rec_num = -1 Then
                MessageBox.Show("不能找到单据:" & djbh & "'，操作失败！")
                Return False
            End If
            Dim In_Cpbh() As String = Nothing
            Dim In_Sl() As Decimal = Nothing
            Dim n As Integer = -1
            For j As Integer = 0 To Dd.Rec_num
                ' Zero and negative lines are skipped. Reversing returns consumed products to
                ' stock, so only the produced lines must be available to take out again. For
                ' example, SL {-5, 3} checks only the 3.
                If Dd.SL(j) <= 0 Then Continue For
                n += 1
                ReDim Preserve In_Cpbh(n) : In_Cpbh(n) = Dd.Spbh(j)
                ReDim Preserve In_Sl(n) : In_Sl(n) = Dd.SL(j)
            Next
            If n >= 0 Then
                ' Unlike Dj_Do, this stock check has no flag to switch it off. It runs whenever
                ' there is at least one produced line.
                If Not Sp.SPKC_Check_FKC(In_Cpbh, In_Sl, Dd.Ret_ck, True) Then
                    MessageBox.Show("单据:" & djbh & ",【" & Work_Mode & "】，操作失败！")
                    Return False
                End If
            End If
            If Not Check_Dgv_Cpbh_Exist(Nothing, Dd.Spbh) Then Return False
            ' Movements are deleted only after both checks pass, so a refused reversal leaves
            ' stock unchanged.
            If Not Sp.kcdtb_del_And_DecKcSL(djbh, "形态转换单") Then Return False
            Return True
        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的UnDO操作失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Before a formal save, the consumed products (转换前) must be in stock.
    ''' </summary>
    Private Function Check_DGV_spkc() As Boolean
        Try
            ' A pending save books no stock, so it passes without a check. Save_dj must set
            ' Dj_Sh_Flag from the save dialog before calling this.
            If Dj_Sh_Flag = False Then Return True
            Dim spbh_arr() As String = Nothing
            Dim sl_arr() As Decimal = Nothing
            Dim num As Integer = -1
            ' Only DGVq is read, together with the form's current warehouse text, because the
            ' consumed lines are the ones that take stock out.
            For i As Integer = 0 To DGVq.Rows.Count - 1
                Dim Temp_cpbh As String = OC_DbFiledVal_Ret_StrVal(DGVq.Rows(i).Cells("产品编号").Value.ToString)
                Dim Temp_sl As Decimal = OC_DbFiledVal_Ret_DecimalVal(DGVq.Rows(i).Cells("数量").Value.ToString)
                ' Rows without a code or with quantity 0 are left out. For example, rows (A, 2),
                ' (empty, 5) and (B, 0) give spbh_arr {A} and sl_arr {2}.
                If Temp_cpbh = "" Or Temp_sl = 0 Then Continue For
                num += 1
                ReDim Preserve spbh_arr(num) : spbh_arr(num) = Temp_cpbh
                ReDim Preserve sl_arr(num) : sl_arr(num) = Temp_sl
            Next
            ' With no lines to check there is nothing to refuse.
            If num = -1 Then Return True
            If Sp.SPKC_Check_FKC(spbh_arr, sl_arr, cmbck.Text, True) = False Then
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
    ''' Adds the product lines of one grid to the voucher lines; Sign is -1 for the consumed
    ''' products (转换前) and 1 for the ones made (转换后), as Load_Dj reads them back.
    ''' </summary>
    Private Sub Save_Dgv_Mx(ByVal G As DataGridViewYwDj, ByVal Sign As Integer, ByVal Djbh As String, ByRef Mx() As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX)
        Dim i As Integer = -1
        ' Starting from the upper bound of the existing array makes the second call append after
        ' the first. If DGVq fills slots 0 and 1, DGVh starts at 2. Mx is ByRef, so the grown
        ' array reaches the caller.
        If Mx IsNot Nothing Then i = Mx.GetUpperBound(0)
        For k As Integer = 0 To G.Rows.Count - 1
            Dim Temp_cpbh As String = OC_DbFiledVal_Ret_StrVal(G.Rows(k).Cells("产品编号").Value.ToString)
            If Temp_cpbh = "" Then Continue For
            i += 1
            ' ReDim Preserve keeps the earlier entries. Ywdj_Mxb_Init then resets the new slot
            ' before its fields are filled.
            ReDim Preserve Mx(i)
            Ywdj_Mxb_Init(Mx(i))
            With Mx(i)
                .djbh = Djbh
                .Ywlx = "形态转换单"
                ' This copies the form-level Dj_Sh_Flag, so the flag must already hold the choice
                ' made in the save dialog.
                .Already_SH_Flag = Dj_Sh_Flag
                .Cpbh = Temp_cpbh
                ' With Sign -1, a quantity of 4 in DGVq is stored as -4. Dj_Do and Dj_UnDo later
                ' tell outgoing lines from incoming ones only by this sign.
                .Sl = OC_DbFiledVal_Ret_DecimalVal(G.Rows(k).Cells("数量").Value.ToString) * Sign
                .Bz = OC_DbFiledVal_Ret_StrVal(G.Rows(k).Cells("备注").Value.ToString)
                .Pc = OC_DbFiledVal_Ret_StrVal(G.Rows(k).Cells("批次").Value.ToString)
                ' Unit values (成本单价, 单品重量) keep their sign, while amounts and totals take Sign. A
                ' consumed line of 4 at cost 2.5 and amount 10 stores cbdj 2.5 and cbje -10.
                .cbdj = OC_DbFiledVal_Ret_DecimalVal(G.Rows(k).Cells("成本单价").Value.ToString)
                .cbje = OC_DbFiledVal_Ret_DecimalVal(G.Rows(k).Cells("成本金额").Value.ToString) * Sign
                .Dpzl = OC_DbFiledVal_Ret_DecimalVal(G.Rows(k).Cells("单品重量").Value.ToString)
                .Zlxj = OC_DbFiledVal_Ret_DecimalVal(G.Rows(k).Cells("重量小计").Value.ToString) * Sign
                ' Price and amount copy the cost values. Dj_Do uses them later as the movement's
                ' price and amount.
                .Dj = .cbdj
                .je = .cbje
            End With
        Next
    End Sub

    ''' <summary>
    ''' The saved voucher number is returned on success and an empty string on any refusal or
    ''' failure. BtnSave_Click clears the form only for a non-empty result. The steps run in this
    ''' order: checks, save-type dialog, stock check, one transaction for number handling, header,
    ''' lines and history, commit, then approval in DJ_SH's own transaction.
    ''' </summary>
    Private Function Save_dj() As String
        Dim InSaveTran As Boolean = False
        Try
            ' Each of these four gates returns an empty string before anything is written when it
            ' fails.
            If Not END_QCJZ(False) Then Return ""
            If Not Check_JZ_Date(Me.DTPrq.Value) Then Return ""
            If Not Check_Dgv_Cpbh_Exist(DGVq, Nothing) Then Return ""
            If Not Check_Dgv_Cpbh_Exist(DGVh, Nothing) Then Return ""

            Dim Dis As New Frmdjsavetype_select("形态转换单")
            ' A dialog that is already disposed is treated as a cancel.
            If Dis Is Nothing OrElse Dis.IsDisposed Then Return ""
            ' When the source voucher was approved, the btnyd button is hidden. The choices
            ' offered therefore depend on the source's state.
            If Sou_djbh <> "" And Sou_Dj_Sh_Flag Then Dis.btnyd.Visible = False
            Dim Sel_Ret As Integer = Dis.ShowDialog()
            Dis.Dispose()
            Select Case Sel_Ret
                Case 6 '保存为正式单据
                    Dj_Sh_Flag = True
                Case 7 '保存单据-待审核
                    Dj_Sh_Flag = False
                ' Any other dialog result cancels the save before the transaction opens.
                Case Else
                    Return ""
            End Select

            ' This comes after the dialog because Check_DGV_spkc reads Dj_Sh_Flag. A pending save
            ' skips the stock check.
            If Not Check_DGV_spkc() Then Return ""

            Me.Cursor = Cursors.WaitCursor
            CNmain.BeginTransaction()
            ' InSaveTran is set right after the transaction begins, so Catch and Finally know a
            ' rollback is due.
            InSaveTran = True

            ' A non-empty Sou_djbh means the form holds an existing voucher that this save
            ' replaces.
            If Sou_djbh <> "" Then
                ' The compare ignores case. Changing "ab1" to "AB1" counts as the same number and
                ' skips the uniqueness check.
                If Sou_djbh.ToUpper <> TxtDjbh.Text.ToUpper Then
                    ' Check_Djbh_Exist_Flag is called with -1 here and with 1 below, where its
                    ' True result is reported as an already approved number.
                    If Check_Djbh_Exist_Flag("形态转换单", TxtDjbh.Text, -1) Then
                        MessageBox.Show("当前单据编号已经有被使用，不可以重复！")
                        Return ""
                    End If
                End If
                ' This case promotes a pending source voucher to a formal one.
                If Not Sou_Dj_Sh_Flag And Dj_Sh_Flag Then
                    If Check_Djbh_Exist_Flag("形态转换单", TxtDjbh.Text, 1) Then
                        MessageBox.Show("当前单据编号已经被审核,请检查！")
                        Return ""
                    End If
                End If
                If Sou_Dj_Sh_Flag = True Then
                    ' An approved source voucher first goes through Dj_ZF, which reverses its
                    ' stock postings before the old record is deleted.
                    If Not Dj_ZF(Sou_djbh) Then Return ""
                End If
                ' The old voucher is deleted and then rewritten in full below under the number in
                ' TxtDjbh, which may differ from Sou_djbh.
                If Not Ywdj_Del(New String() {Sou_djbh}, "形态转换单", True, False, False) Then Return ""
            Else
                ' For a new voucher, a number that is already taken is replaced by a generated
                ' one. A free typed number is passed to Compute_Djbh_Lsh_And_Update_Currlsh
                ' instead.
                If Check_Djbh_Exist_Flag("形态转换单", TxtDjbh.Text, -1) Then
                    TxtDjbh.Text = GetORSet_New_Djbh("形态转换单", True, True)
                Else
                    Compute_Djbh_Lsh_And_Update_Currlsh("形态转换单", TxtDjbh.Text)
                End If
                ' If generation yields an empty number, the save stops inside the transaction, and
                ' Finally rolls it back.
                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If
            End If

            Dim Zb As New _DJStruct_Ywdj_ZB
            Ywdj_Zb_Init(Zb)
            Zb.Ywlx = "形态转换单"
            Zb.Djbh = TxtDjbh.Text
            Zb.Dwbh = ""
            Zb.Dwlx = ""
            Zb.ZF = Dj_ZF_Flag
            Zb.Already_SH_Flag = Dj_Sh_Flag
            Zb.rq = Me.DTPrq.Value
            Zb.ck = Me.cmbck.Text
            ' The handler comes from the combo, while the maker and the machine number come from
            ' the current session. Editing a voucher therefore records the person who saves it as
            ' its maker.
            Zb.Jsr = CmbJsr.GetGh
            Zb.Dj_State = cmbDj_State.Text
            Zb.Jqbh = OC_Curr_jqbh
            Zb.Zdr = OC_Curr_Gh
            Zb.djbz = Me.cmbdjbz.Text
            ' The header totals are copied from the label texts Re_Cmp_HjVal writes, so the labels
            ' must be current before saving.
            Zb.Hjsl = Me.LBhjslq.Text
            Zb.Hjzl = Me.lbhjzlq.Text
            Zb.Hjcbje = Me.lbhjcbq.Text
            ' The after-conversion totals use the stocktake columns, which Load_Dj reads back as
            ' 转换后合计数量, 转换后合计重量 and 转换后合计成本金额.
            Zb.Hjpd_Qsl = Me.LBhjslh.Text
            Zb.Hjpd_Qje = Me.lbhjzlh.Text
            Zb.Hjpd_Ykje = Me.lbhjcbh.Text
            Zb.Sendywlx = cmbsendywlx.Text
            Zb.SendBz = cmbsendbz.Text

            Dim Mx() As _DJStruct_Ywdj_MX = Nothing
            ' DGVq goes first, so the consumed lines come before the produced ones in Mx. Mx
            ' starts as Nothing, so the first call begins at index 0.
            Save_Dgv_Mx(DGVq, -1, Zb.Djbh, Mx)
            Save_Dgv_Mx(DGVh, 1, Zb.Djbh, Mx)

            If Not Ywdj_Add(Zb, Mx, Nothing) Then Return ""
            ' The history entry records 新增单据 or 更改单据 depending on whether a source voucher
            ' existed, together with the chosen status.
            If Not Dj_Operation_History_Add("形态转换单", Zb.Djbh, IIf(Sou_djbh = "", "新增单据", "更改单据"), IIf(Dj_Sh_Flag, "正式单", "待审核")) Then Return ""

            CNmain.Commit()
            ' InSaveTran is cleared right after the commit so Finally does not roll back committed
            ' work.
            InSaveTran = False

            ' Approval runs only after the commit, in DJ_SH's own transaction. If it fails, the
            ' committed voucher stays and Save_dj still returns an empty string.
            If Zb.Already_SH_Flag Then
                If Not DJ_SH(Zb.Djbh, False, False, False) Then Return ""
            End If

            Me.Cursor = Cursors.Default
            ' Sou_djbh now holds the saved number, so the form treats it as the source voucher
            ' from here on.
            Sou_djbh = TxtDjbh.Text
            MsgBox("保存操作完成！" & vbCrLf & vbCrLf & "单据编号:" & TxtDjbh.Text)
            ' Prn_Dj with its defaults goes through the print options dialog.
            If MsgBox("您现在要打印当前单据吗？", MsgBoxStyle.YesNo) = vbYes Then Prn_Dj("", False, "")
            Return TxtDjbh.Text
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            If InSaveTran Then CNmain.Rollback()
            ' The flag is cleared after the rollback, so Finally does not roll back a second time.
            InSaveTran = False
            MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return ""
        Finally
            Me.Cursor = Cursors.Default
            ' Early returns inside the transaction reach this point with InSaveTran still True,
            ' and this undoes their work.
            If InSaveTran Then CNmain.Rollback()
        End Try
    End Function

    ''' <summary>
    ''' Sums quantity, weight and cost of both grids into their total labels.
    ''' </summary>
    Private Function Re_Cmp_HjVal() As Boolean
        Try
            ' The arrays pair each grid with its labels by index: 0 is DGVq with the labels ending
            ' in q, and 1 is DGVh with those ending in h.
            Dim G() As DataGridViewYwDj = {DGVq, DGVh}
            Dim LbSl() As Label = {LBhjslq, LBhjslh}
            Dim LbZl() As Label = {lbhjzlq, lbhjzlh}
            Dim LbCb() As Label = {lbhjcbq, lbhjcbh}
            For n As Integer = 0 To 1
                Dim HJ_SL As Decimal = 0, HJ_Zl As Decimal = 0, HJ_Cb As Decimal = 0
                ' A grid without a DataSource still gets its labels set, all to 0.
                If G(n).DataSource IsNot Nothing Then
                    For I As Integer = 0 To G(n).Rows.Count - 1
                        ' Rows without a code are left out, and cells that are not numeric add
                        ' nothing. Quantities 2, 3 and an empty cell give 5.
                        If G(n).Rows(I).Cells("产品编号").Value.ToString() = "" Then Continue For
                        If IsNumeric(G(n).Rows(I).Cells("数量").Value) Then HJ_SL += CDec(G(n).Rows(I).Cells("数量").Value)
                        If IsNumeric(G(n).Rows(I).Cells("重量小计").Value) Then HJ_Zl += CDec(G(n).Rows(I).Cells("重量小计").Value)
                        If IsNumeric(G(n).Rows(I).Cells("成本金额").Value) Then HJ_Cb += CDec(G(n).Rows(I).Cells("成本金额").Value)
                    Next
                End If
                LbSl(n).Text = HJ_SL.ToString(OC_format_Num)
                LbZl(n).Text = HJ_Zl.ToString(OC_format_Num)
                ' Cost uses the LOA_Str_dj_xsd format, while quantity and weight use
                ' OC_format_Num.
                LbCb(n).Text = HJ_Cb.ToString(LOA_Str_dj_xsd)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show("计算合计数值失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Recomputes one row of grid G after ChgSouColName changed: the two units follow each other,
    ''' then weight and cost follow the quantity.
    ''' </summary>
    Private Function Re_Cmp_RowVal(ByVal G As DataGridViewYwDj, ByVal R As Integer, ByVal ChgSouColName As String) As Boolean
        Try
            ' Only row R is updated. Callers recompute the grid totals themselves with
            ' Re_Cmp_HjVal.
            Dim CP_Bh As String = G.Rows(R).Cells("产品编号").Value.ToString()
            Dim CP_SL As Decimal = 0, CP_SL2 As Decimal = 0
            ' Quantity cells that are not numeric count as 0.
            If IsNumeric(G.Rows(R).Cells("数量").Value.ToString()) Then CP_SL = G.Rows(R).Cells("数量").Value.ToString()
            If IsNumeric(G.Rows(R).Cells("数量2").Value.ToString()) Then CP_SL2 = G.Rows(R).Cells("数量2").Value.ToString()
            ' A change in one unit rewrites the other. Any other column name converts nothing but
            ' still recomputes weight and cost below.
            Select Case ChgSouColName
                Case "数量"
                    G.Rows(R).Cells("数量2").Value = Cmp_DwSL_To_Dw2SL(CP_Bh, CP_SL, "-987654321", "-987654321")
                Case "数量2"
                    G.Rows(R).Cells("数量").Value = Cmp_Dw2SL_To_DwSL(CP_Bh, CP_SL2)
            End Select
            CP_SL = 0
            ' 数量 is read again because the 数量2 branch may just have rewritten it.
            If IsNumeric(G.Rows(R).Cells("数量").Value.ToString()) Then CP_SL = G.Rows(R).Cells("数量").Value.ToString()
            Dim CP_DwZl As Decimal = 0, CP_DJ As Decimal = 0
            If IsNumeric(G.Rows(R).Cells("单品重量").Value.ToString()) Then CP_DwZl = G.Rows(R).Cells("单品重量").Value.ToString()
            If IsNumeric(G.Rows(R).Cells("成本单价").Value.ToString()) Then CP_DJ = G.Rows(R).Cells("成本单价").Value.ToString()
            ' For example, quantity 3, 单品重量 0.5 and 成本单价 4 give 重量小计 1.5 and 成本金额 12.
            G.Rows(R).Cells("重量小计").Value = CP_SL * CP_DwZl
            G.Rows(R).Cells("成本金额").Value = CP_SL * CP_DJ
            Class_Ywdj_Table.cell_val_format(G, "", R)
            Return True
        Catch ex As Exception
            MessageBox.Show("计算表格行数值小计失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    Private Sub Look_Doc()
        ' The product view needs a current row in the grid the menu acts on. Without one, the user
        ' is told to select a product.
        If Edit_Dgv.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information)
            Exit Sub
        End If
        Sp.OPEN_window_SP_Look(Edit_Dgv.Rows(Edit_Dgv.CurrentRow.Index).Cells("产品编号").Value.ToString)
    End Sub

    Private Sub 插入空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 插入空行ToolStripMenuItem.Click
        ' An inserted empty row has no product code, so the totals stay as they are.
        Edit_Dgv.Insert_Empty_Row()
    End Sub

    Private Sub 删除选中行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除选中行ToolStripMenuItem.Click
        ' Deleted rows may have counted in the totals, so the labels are recomputed after each
        ' kind of deletion.
        Edit_Dgv.YwDjTable.Dgv_Del_Select_Row(Edit_Dgv)
        Re_Cmp_HjVal()
    End Sub

    Private Sub 删除产品间的空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除产品间的空行ToolStripMenuItem.Click
        Edit_Dgv.YwDjTable.Dgv_Del_Cp_Bettwen_Empty_Row(Edit_Dgv, "产品编号")
        Re_Cmp_HjVal()
    End Sub

    Private Sub 删除所有空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除所有空行ToolStripMenuItem.Click
        Edit_Dgv.YwDjTable.Dgv_Del_ALL_Empty_Row(Edit_Dgv, "产品编号", True)
        Re_Cmp_HjVal()
    End Sub

    Private Sub 上移ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 上移ToolStripMenuItem.Click
        ' Moving a row leaves the totals unchanged, so there is no recompute.
        Edit_Dgv.YwDjTable.Dgv_Row_Move_Up(Edit_Dgv)
    End Sub

    Private Sub 下移ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 下移ToolStripMenuItem.Click
        Edit_Dgv.YwDjTable.Dgv_Row_Move_Down(Edit_Dgv)
    End Sub

    Private Sub 清空表格ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 清空表格ToolStripMenuItem.Click
        If MessageBox.Show("您确认现在要清空表格吗？", "清空", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then Exit Sub
        ' Only the grid the menu acts on is cleared, through its own init routine.
        If Edit_Dgv() Is DGVh Then DGVh_init() Else Dgvq_init()
    End Sub

    Private Sub 相同产品的数量合并为一行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 相同产品的数量合并为一行ToolStripMenuItem.Click
        Dim G As DataGridViewYwDj = Edit_Dgv()
        ' Rows of the same product are merged by 数量. Each row is then recomputed from 数量, so 数量2,
        ' weight and cost follow the merged quantity. For example, two rows of A with 2 and 3
        ' become one row of 5.
        G.YwDjTable.Dgv_SampCpbh_Megre(G, "数量")
        For I As Integer = 0 To G.Rows.Count - 1
            Re_Cmp_RowVal(G, I, "数量")
        Next
        Re_Cmp_HjVal()
    End Sub

    Private Sub cmbck_TextChanged(sender As Object, e As EventArgs) Handles cmbck.TextChanged
        ' Both grids take their stock figures from the one warehouse of the voucher.
        For Each G As DataGridViewYwDj In New DataGridViewYwDj() {DGVq, DGVh}
            ' Cur_CK is set before the DataSource test, so a grid that is not yet bound still gets
            ' the new warehouse.
            G.YwDjTable.Cur_CK = cmbck.Text
            If G.DataSource Is Nothing Then Continue For
            For Each Row As DataGridViewRow In G.Rows
                Dim Cpbh As String = OC_DbFiledVal_Ret_StrVal(Row.Cells("产品编号").Value)
                If Cpbh = "" Then Continue For
                ' This runs on every text change, so each edit of the warehouse reloads the stock
                ' figure of every filled row in both grids.
                Row.Cells("当前仓库库存").Value = Sp.Get_SP_KCSL(Cpbh, cmbck.Text, 0)
            Next
        Next
    End Sub

    ''' <summary>
    ''' The data for the FastReport template is built from the form's fields and both grids. Three
    ''' modes exist: design mode for _FrxFilename, direct printing to a named printer, or the
    ''' options dialog with printing or preview.
    ''' </summary>
    Sub Prn_Dj(Optional ByVal _PrinterName As String = "", Optional ByVal _Edit_Flag As Boolean = False, Optional ByVal _FrxFilename As String = "")
        '_Edit_Flag为true时,将直接进入编辑状态
        '_PrinterName 不为空时,将直接打印到指定的打印机 
        Dim Frm_prn As frmprndj = Nothing
        Dim frx_new As FastReport.Report = Nothing
        Dim ds_prn As DataSet
        Dim dt1, dt2, dt3 As DataTable

        Try
            Frm_prn = New frmprndj(DGVq, LOC_Str_PrnFile_xtzhd, "形态转换单")
            ' The options dialog is shown only when neither editing nor a fixed printer is
            ' requested; otherwise Frm_prn is set to Nothing.
            If Not _Edit_Flag And _PrinterName = "" Then
                ' Cancelling the dialog exits, and Finally still disposes Frm_prn.
                If Not Frm_prn.ShowDialog() = DialogResult.OK Then Exit Sub
                ' When pictures are wanted, the picture paths are set into both grids before their
                ' rows are copied for printing.
                If Frm_prn.chkpic.Checked = True Then cpbh_set_picpath_to_DGV(DGVq, True) : cpbh_set_picpath_to_DGV(DGVh, True)
            Else
                Frm_prn.Dispose()
                Frm_prn = Nothing
            End If

            ' Table names here are the names the report template uses for its data.
            ds_prn = New DataSet
            dt3 = New DataTable
            dt3.TableName = "公司信息"
            ds_prn.Tables.Add(dt3)

            dt1 = New DataTable
            dt1.TableName = "单据汇总"
            ds_prn.Tables.Add(dt1)

            dt2 = New DataTable
            dt2.TableName = "明细记录"
            ds_prn.Tables.Add(dt2)

            Prn_Fill_Gsxx(dt3)
            Dt_Add_ColAndVal_Str(dt1, "单据编号", TxtDjbh.Text)
            Dt_Add_ColAndVal_Str(dt1, "制单工号", Lbgh.Text)
            Dt_Add_ColAndVal_Str(dt1, "制单姓名", OC_Get_Ygname_From_Gh(Lbgh.Text))
            Dt_Add_ColAndVal_Str(dt1, "经手人", CmbJsr.GetGh)
            Dt_Add_ColAndVal_Str(dt1, "经手人姓名", CmbJsr.GetXm)
            Dt_Add_ColAndVal_Str(dt1, "经手人部门", CmbJsr.GetBm)

            Dt_Add_ColAndVal_Str(dt1, "单据状态", cmbDj_State.Text)
            ' 是否作废 prints 作废 only for a voided voucher and is empty otherwise.
            Dt_Add_ColAndVal_Str(dt1, "是否作废", IIf(Dj_ZF_Flag = False, "", "作废"))
            Dt_Add_ColAndVal_Str(dt1, "制单日期", DTPrq.Value.ToString(OC_format_Date))
            Dt_Add_ColAndVal_Str(dt1, "仓库", cmbck.Text)
            Dt_Add_ColAndVal_Str(dt1, "单据备注", cmbdjbz.Text)

            Dt_Add_ColAndVal_Str(dt1, "数量合计", LBhjslq.Text)
            ' 数量合计2 is summed from DGVq directly, while the other totals come from the labels.
            Dt_Add_ColAndVal_Str(dt1, "数量合计2", DGV_SL2_hj(DGVq).ToString(OC_format_Num))
            Dt_Add_ColAndVal_Str(dt1, "转换后数量合计", LBhjslh.Text)
            Dt_Add_ColAndVal_Str(dt1, "转换后成本合计", lbhjcbh.Text)
            Dt_Add_ColAndVal_Str(dt1, "转换后重量合计", lbhjzlh.Text)

            Dt_Add_ColAndVal_Str(dt1, "成本合计", lbhjcbq.Text)
            Dt_Add_ColAndVal_Str(dt1, "重量合计", lbhjzlq.Text)

            Prn_Fill_Dgv_To_DataTable(dt2, DGVq, LOC_Int_Prn_Emp_Row <> 0, "产品编号")

            ' The products made by the conversion go to their own table.
            Dim dt4 As New DataTable
            dt4.TableName = "转换后明细记录"
            ds_prn.Tables.Add(dt4)
            ' Both detail tables are filled with the same LOC_Int_Prn_Emp_Row setting, keyed on
            ' 产品编号.
            Prn_Fill_Dgv_To_DataTable(dt4, DGVh, LOC_Int_Prn_Emp_Row <> 0, "产品编号")

            frx_new = New FastReport.Report
            frx_new.RegisterData(ds_prn)
            frx_new.PrintSettings.ShowDialog = False

            If _Edit_Flag Then
                ' Design mode loads _FrxFilename as given, without the StartupPath prefix the
                ' other loads add.
                frx_new.Load(_FrxFilename)
                frx_new.Design()
            Else
                ' The default template is loaded first and replaced by the chosen one only on the
                ' dialog path; a fixed printer always uses the default.
                frx_new.Load(Application.StartupPath & "\" & LOC_Str_PrnFile_xtzhd)
                frx_new.PrintSettings.ShowDialog = False

                If _PrinterName = "" Then
                    frx_new.Load(Application.StartupPath & "\" & Frm_prn.cmbprnfilename.Text)
                    frx_new.PrintSettings.Printer = Frm_prn.CmbPrinter.Text
                    ' The number of copies comes from the dialog's numeric control, converted to
                    ' Int32.
                    frx_new.PrintSettings.Copies = Convert.ToInt32(Frm_prn.NUDcopierNum.Value)

                    ' Preview returns without printing.
                    If Frm_prn.Pre_Flag Then
                        frx_new.Show(True)
                        ' Exit Sub still passes through Finally, which disposes frx_new and
                        ' Frm_prn.
                        Exit Sub
                    End If
                Else
                    frx_new.PrintSettings.Printer = _PrinterName

                End If
                frx_new.Print()
            End If

        Catch ex As Exception
            MessageBox.Show("打印失败！" & vbNewLine & ex.Message)
        Finally
            If Not IsNothing(frx_new) Then frx_new.Dispose()
            If Not IsNothing(Frm_prn) Then Frm_prn.Dispose()
        End Try
    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        '检测完整性

        Dim rds As String
        Try
            ' Disabling the button first keeps a second click from starting another save; Finally
            ' always enables it again.
            If BtnSave.Enabled Then
                BtnSave.Enabled = False
            Else
                Exit Sub
            End If

            ' An Exit Sub here still passes through Finally, so the button is enabled again.
            If Not Check_Save() Then Exit Sub

            rds = Save_dj()
            ' The form is cleared only when Save_dj returns a non-empty result.
            If rds <> "" Then Clear_val()

        Catch ex As Exception
            MessageBox.Show("保存单据失败！" & vbCrLf & ex.Message)
        Finally
            BtnSave.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' A voucher is voided inside one transaction: an approved voucher first has its stock reversed
    ''' by Dj_UnDo, then the void flag and a history entry are written. Save_dj also calls this when
    ''' it replaces an approved voucher.
    ''' </summary>
    Function Dj_ZF(ByVal Djbh As String) As Boolean

        Dim rs As OleDb.OleDbDataReader = Nothing
        Dim Tran_Beign As Boolean = False
        Dim flag_Sh As Boolean

        Try
            ' Voiding twice is refused before any transaction opens.
            If Ywdj_Read_State(Djbh, "形态转换单", "作废") Then
                MessageBox.Show("单据已被作废，不可以重复作废！")
                Return False
            End If

            ' Approval state is read before the transaction starts and decides whether postings
            ' must be undone.
            flag_Sh = Ywdj_Read_State(Djbh, "形态转换单", "已审核")

            CNmain.BeginTransaction()
            Tran_Beign = True

            ' Only approved documents have stock postings to reverse; an unapproved one is just
            ' flagged as void.
            If flag_Sh Then
                If Dj_UnDo(Djbh, "作废单据") = False Then Return False
            End If

            ' Any early Return False from here on leaves Tran_Beign True, so the Finally block
            ' rolls back the void flag and any stock reversal already made.
            If Not Ywdj_Set_State(Djbh, "形态转换单", "作废", True) Then Return False
            If Not Dj_Operation_History_Add("形态转换单", Djbh, "作废单据", "") Then Return False

            CNmain.Commit()
            ' Cleared right after the commit so the Finally block does not roll back committed
            ' work.
            Tran_Beign = False
            Dj_ZF = True
            Return True

        Catch ex As Exception
            If Tran_Beign Then CNmain.Rollback()
            MessageBox.Show("单据作废操作失败！" & vbNewLine & ex.Message)
            Return False
        Finally
            If Tran_Beign Then CNmain.Rollback()
            If Not IsNothing(rs) Then rs.Close()
        End Try
    End Function

    ''' <summary>
    ''' A void is undone inside one transaction. An approved voucher first has its stock booked
    ''' again through Dj_Do, then the void flag is cleared and a history entry is written.
    ''' </summary>
    Public Function Dj_CXZF(ByVal Djbh As String) As Boolean

        Dim MrsTemp As OleDbDataReader = Nothing
        Dim insavetran As Boolean = False

        Try
            'Check 主单
            If Not Ywdj_Read_State(Djbh, "形态转换单", "作废") Then
                MessageBox.Show("单据状态已经不是作废单据，不可以撤消作废！")
                Return False
            End If

            ' The approved state is read before the transaction opens. Restoring a voucher that
            ' was approved when it was voided must reapply its stock effect.
            Dim Already_Sh As Boolean = Ywdj_Read_State(Djbh, "形态转换单", "已审核")

            ' Each early Return False leaves insavetran set, so Finally rolls back everything done
            ' since here.
            CNmain.BeginTransaction()
            insavetran = True

            If Already_Sh Then

                ' The True flag makes Dj_Do check stock while it reapplies the voucher.
                If Dj_Do(Djbh, "撤消作废", True) = False Then Return False
            End If

            ' The void flag is cleared only after the stock has been reapplied. A refusal in Dj_Do
            ' therefore leaves the voucher void.
            If Not Ywdj_Set_State(Djbh, "形态转换单", "作废", False) Then Return False

            If Not Dj_Operation_History_Add("形态转换单", _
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
    ''' Approval checks permission and, when asked, the voucher's state. It then books the stock
    ''' through Dj_Do, sets the approved flag and logs the step, all in one transaction.
    ''' </summary>
    Public Function DJ_SH(ByVal Djbh As String, _
                          ByVal Prompt_Sh_Select_Window_Flag As Boolean, _
                          ByVal Check_Dj_State_Flag As Boolean, _
                          Optional ByVal Check_FKC_Flag As Boolean = True) As Boolean

        Dim MrsTemp As OleDbDataReader = Nothing
        Dim InsaveTran As Boolean = False

        Try


            ' The permission check and the state checks run before the transaction opens, so a
            ' refusal touches nothing.
            If Not OC_Check_Ygqx("形态转换单_存为正式单", True, "") Then Return False

            ' Save_dj passes False here because it has just written the voucher itself.
            If Check_Dj_State_Flag Then

                If Ywdj_Read_State(Djbh, "形态转换单", "作废") Then
                    MessageBox.Show("单据已被作废，不可以审核！")
                    Return False
                End If

                If Ywdj_Read_State(Djbh, "形态转换单", "已审核") Then
                    MessageBox.Show("单据已经是审核状态，不可以再次审核！")
                    Return False
                End If
            End If


            CNmain.BeginTransaction()
            InsaveTran = True

            ' Check_FKC_Flag is passed through. Save_dj passes False because Check_DGV_spkc has
            ' already checked the grid before the save.
            If Dj_Do(Djbh, "单据审核", Check_FKC_Flag) = False Then Return False

            ' The approved flag is set only after the stock has been booked, so a failed booking
            ' leaves the voucher pending.
            If Ywdj_Set_State(Djbh, "形态转换单", "已审核", True) = False Then Return False

            If Not Dj_Operation_History_Add("形态转换单", _
                                          Djbh, "审核单据", "") Then Return False

            ' Until the commit, any failed step returns with InsaveTran still True, and Finally
            ' rolls back.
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
    ''' Undoing an approval checks permission, refuses voided or pending vouchers, and asks for
    ''' confirmation when Prompt_Flag is True. It then reverses the stock and clears the approved
    ''' flag in one transaction.
    ''' </summary>
    Public Function DJ_CxSH(ByVal Djbh As String, _
                            ByVal Prompt_Flag As Boolean) As Boolean

        Dim MrsTemp As OleDbDataReader = Nothing
        Dim InsaveTran As Boolean = False

        Try


            If Not OC_Check_Ygqx("形态转换单_存为正式单", True, "") Then Return False

            ' A voided voucher has already had its stock reversed by Dj_ZF, so it cannot have its
            ' approval undone.
            If Ywdj_Read_State(Djbh, "形态转换单", "作废") Then
                MessageBox.Show("单据已被作废，不可以撤消审核！")
                Return False
            End If

            If Not Ywdj_Read_State(Djbh, "形态转换单", "已审核") Then
                MessageBox.Show("单据已经是待审核状态，不可以撤消审核！")
                Return False
            End If

            ' Answering No cancels before the transaction opens.
            If Prompt_Flag Then
                If MessageBox.Show("您确认要将单据:" & Djbh & "审核状态撤消吗？", "撤消审核", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                    Return False
                End If
            End If

            CNmain.BeginTransaction()
            InsaveTran = True

            ' Stock is reversed before the approved flag is cleared, and both happen in one
            ' transaction.
            If Dj_UnDo(Djbh, "撤消审核") = False Then Return False

            If Ywdj_Set_State(Djbh, "形态转换单", "已审核", False) = False Then Return False

            If Not Dj_Operation_History_Add("形态转换单", _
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

    Public Function DJ_Del(ByVal Djbh As String) As Boolean

        ' Ywdj_Del takes a list of numbers, so the single number is wrapped in a one-element
        ' array.
        Dim Djbh_arr(0) As String
        Djbh_arr(0) = Djbh

        ' The three flags here differ from the True, False, False that Save_dj passes when it
        ' replaces an edited voucher.
        Return Ywdj_Del(Djbh_arr, "形态转换单", False, True, True)

    End Function

    Private Sub BtnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEdit.Click
        ' Control.MousePosition is in screen coordinates, and Show(x, y) takes screen coordinates,
        ' so the menu opens at the pointer.
        Me.ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub 查看产品ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 查看产品ToolStripMenuItem.Click

        Look_Doc()

    End Sub

    Private Sub BtnLook_History_Click(sender As Object, e As EventArgs) Handles BtnLook_History.Click
        ' The history shown is for the number currently in TxtDjbh.
        Dj_Operation_History_Look("形态转换单", TxtDjbh.Text)
    End Sub

    Private Sub BtnHelp_Click(sender As Object, e As EventArgs) Handles BtnHelp.Click
        Show_Help("仓库管理")
    End Sub

    Private Sub btnfind_dj_Click(sender As Object, e As EventArgs) Handles btnfind_dj.Click
        lanrinia.MainWindow_Menu.Mdl_MainWindow_Menu.Menu_产品形态转换单查询()
    End Sub

    Private Sub BtnDj_Up_Click(sender As Object, e As EventArgs) Handles BtnDj_Up.Click
        ' The neighbour is looked up from the number in TxtDjbh, within 形态转换单 vouchers only.
        Dim Up_Djbh As String = MyDJ.Mdl_金额_收款单_付款单.Get_Up_Djbh(TxtDjbh.Text, "形态转换单")
        ' An empty string means there is no neighbouring voucher.
        If Up_Djbh = "" Then
            MessageBox.Show("没有找到上一张单据!")
            Exit Sub
        End If
        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(Up_Djbh, "形态转换单", False, "", False)
        ' The current form closes only when LOC_Int_LookNextDj_New_Window_Open is 0. Otherwise the
        ' other voucher opens alongside it.
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then Close()
    End Sub

    Private Sub BtnDj_down_Click(sender As Object, e As EventArgs) Handles BtnDj_Down.Click
        ' This works like the previous-voucher button, in the other direction, and follows the
        ' same window rule.
        Dim NextDjbh As String = MyDJ.Mdl_金额_收款单_付款单.Get_Down_Djbh(TxtDjbh.Text, "形态转换单")
        If NextDjbh = "" Then
            MessageBox.Show("没有找到下一张单据!")
            Exit Sub
        End If
        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(NextDjbh, "形态转换单", False, "", False)
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then Close()
    End Sub

    Private Sub 查看产品图片ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 查看产品图片ToolStripMenuItem.Click
        ' Unlike the other row-menu items, this passes Cur_Dgv itself, without the DGVq fallback
        ' that Edit_Dgv adds.
        Sp.lookdocpic(Cur_Dgv, True)
    End Sub


End Class
