' Posts and reverses stock count sheets (盘点单) in stock, and saves them from the form's grid. Dj_Do
' and Dj_UnDo read a saved sheet by number and add or remove its per-line profit/loss quantities
' in the stock records. DJ_SH, DJ_CxSH and Dj_CXZF each run one of these inside a CNmain
' transaction, together with a state change and an operation-history entry. Save_dj gathers the
' header and grid lines into ZB and Spmx, replaces any earlier copy under the source number
' Sou_djbh, writes and commits them, and only then posts stock through DJ_SH when the sheet is
' saved as formal. The transactional methods report failure with a message box and a False or
' empty result rather than throwing.
Imports System.Data.OleDb
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyProg.Mdl_公共子程序_单据
Imports lanrinia.MyProg.Mdl_窗口处理
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Imports lanrinia.MyProg
Imports lanrinia.MyDJ
Imports lanrinia.MyYgxx.Mdl_相关函数_员工
Imports lanrinia.MyDJBH.Mdl_单据编号

Partial Public Class frmyw_pdd
    Inherits System.Windows.Forms.Form


#Region "对单据操作进行重新载写"
    ''' <summary>
    ''' Builds one stock record per line of the stored sheet, not of the grid, and adds each through
    ''' Sp. Quantity and amount come from the profit/loss columns (YkSL, Ykje), so a line counted at
    ''' 12 against 10 before the count posts +2. The first failing line stops the loop and leaves
    ''' earlier lines to the caller's transaction to undo. The result is a boxed Boolean that
    ''' callers compare with False.
    ''' </summary>
    Private Function Dj_Do(ByVal djbh As String) As Object
        Try
            Dim WDReader As frmFrom_djbh_in
            WDReader = New frmFrom_djbh_in("")
            WDReader.Read_Dj(djbh, "盘点单")

            ' Rec_num is the last line index, so -1 means the read found no lines and 0 means one
            ' line.
            If WDReader.Rec_num = -1 Then
                MessageBox.Show("不能找到单据:" & djbh & "'，审核失败！")
                Return False
            End If

            ' Used as a VB upper bound, Rec_num gives Rec_num+1 slots, one per sheet line.
            ReDim Sp.Kcdtb_Arr(WDReader.Rec_num)


            ' The sheet's product codes are checked with no grid passed, and a False result stops
            ' before any stock is touched.
            If Check_Dgv_Cpbh_Exist(Nothing, WDReader.Spbh) = False Then Return False


            Dim Rec_dj_count As Integer
            For Rec_dj_count = 0 To WDReader.Rec_num
                Dim SL As Decimal = WDReader.YkSL(Rec_dj_count)
                Dim Je As Decimal = WDReader.Ykje(Rec_dj_count)
                Sp.Kcdtb_Arr(Rec_dj_count).Ywlx = "盘点单"
                Sp.Kcdtb_Arr(Rec_dj_count).Djbh = djbh
                ' Counterparty fields are left empty for count-sheet stock records.
                Sp.Kcdtb_Arr(Rec_dj_count).Dwlx = ""
                Sp.Kcdtb_Arr(Rec_dj_count).Dwlx_dwbh = ""
                Sp.Kcdtb_Arr(Rec_dj_count).Dwlx_dwmc = ""

                Sp.Kcdtb_Arr(Rec_dj_count).Rq = WDReader.Ret_Rq
                Sp.Kcdtb_Arr(Rec_dj_count).Ck = WDReader.Ret_ck
                Sp.Kcdtb_Arr(Rec_dj_count).Cpbh = WDReader.Spbh(Rec_dj_count)
                Sp.Kcdtb_Arr(Rec_dj_count).Sl = SL
                Sp.Kcdtb_Arr(Rec_dj_count).Dj = WDReader.Dj(Rec_dj_count)
                Sp.Kcdtb_Arr(Rec_dj_count).Je = Je
                ' Cost price and cost amount are copied from the unit price and amount just set.
                Sp.Kcdtb_Arr(Rec_dj_count).Cbdj = Sp.Kcdtb_Arr(Rec_dj_count).Dj
                Sp.Kcdtb_Arr(Rec_dj_count).Cbje = Sp.Kcdtb_Arr(Rec_dj_count).Je
                ' The operator number is the sheet's maker (Ret_ZDR), not the current user.
                Sp.Kcdtb_Arr(Rec_dj_count).Gh = WDReader.Ret_ZDR

                Sp.Kcdtb_Arr(Rec_dj_count).Jqbh = WDReader.Ret_Jqbh

                Sp.Kcdtb_Arr(Rec_dj_count).PC = WDReader.PC(Rec_dj_count)
                Sp.Kcdtb_Arr(Rec_dj_count).Scrq = WDReader.Scrq(Rec_dj_count)
                Sp.Kcdtb_Arr(Rec_dj_count).Dqrq = WDReader.Dqrq(Rec_dj_count)
                If Sp.kcdtb_add_And_AddKcSL(Sp.Kcdtb_Arr(Rec_dj_count)) = False Then Return False
            Next

            Return True

        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的DO操作失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reverses Dj_Do with the same read and product check. It then deletes the stock records for
    ''' this number and type "盘点单" and takes their quantities back in one call rather than line by
    ''' line. The array is resized as in Dj_Do but is not filled here.
    ''' </summary>
    Private Function Dj_UnDo(ByVal djbh As String) As Object
        Try
            Dim WDReader As frmFrom_djbh_in
            WDReader = New frmFrom_djbh_in("")
            WDReader.Read_Dj(djbh, "盘点单")

            If WDReader.Rec_num = -1 Then
                MessageBox.Show("不能找到单据:" & djbh & "'，审核失败！")
                Return False
            End If

            ReDim Sp.Kcdtb_Arr(WDReader.Rec_num)

            If Check_Dgv_Cpbh_Exist(Nothing, WDReader.Spbh) = False Then Return False

            If Sp.kcdtb_del_And_DecKcSL(djbh, "盘点单") = False Then Return False
            Return True
        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的UnDO操作失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
#End Region

#Region "单据操作"
    ''' <summary>
    ''' Undoes a void. The sheet must currently be voided. If it is also marked audited, its stock
    ''' is posted again through Dj_Do before the void flag is cleared, all in one transaction with a
    ''' "撤消作废" history entry.
    ''' </summary>
    Public Function Dj_CXZF(ByVal Djbh As String) As Boolean
        Dim Sdr As OleDbDataReader = Nothing
        Dim Translate_Flag As Boolean = False


        Try

            '作废单据
            '1.检查单据状态
            '   单据状态是不是已经作废了
            '2.数据库的操作
            '   将相关日达作废
            '   更改单据状态
            '   单据操作日志添加
            If Ywdj_Read_State(Djbh, "盘点单", "作废") = False Then
                MessageBox.Show("单据状态已经不是作废单据，不可以撤消作废！")
                Return False
            End If

            Dim Is_Sh As Boolean

            ' Read before the transaction opens, and decides whether stock is posted again.
            Is_Sh = Ywdj_Read_State(Djbh, "盘点单", "已审核")

            CNmain.BeginTransaction()
            Translate_Flag = True

            If Is_Sh Then
                If Dj_Do(Djbh) = False Then
                    Return False
                End If
            End If


            If Ywdj_Set_State(Djbh, "盘点单", "作废", False) = False Then
                Return False
            End If


            If Dj_Operation_History_Add("盘点单", Djbh, "撤消作废", "") = False Then Return False


            If Translate_Flag Then CNmain.Commit()
            Translate_Flag = False
            Return True


        Catch ex As Exception
            If Translate_Flag Then CNmain.Rollback()
            MessageBox.Show("单据撤消作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            ' Any Return False inside the Try leaves Translate_Flag set, so this rollback undoes
            ' partial stock posting and state changes. After a commit the flag is already cleared.
            If Translate_Flag Then CNmain.Rollback()
            If IsNothing(Sdr) = False Then Sdr.Close()
        End Try
    End Function
    ''' <summary>
    ''' Audits a sheet after the permission check. When Check_Dj_State_Flag is set, voided or
    ''' already-audited sheets are refused first. The sheet's stock is then posted, the audited flag
    ''' set and "审核单据" logged, all in one transaction. Save_dj passes False for the state checks.
    ''' </summary>
    Public Function DJ_SH(ByVal Djbh As String, ByVal Prompt_Sh_Select_Window_Flag As Boolean, ByVal Check_Dj_State_Flag As Boolean) As Boolean
        Dim Sdr As OleDbDataReader = Nothing
        Dim Translate_Flag As Boolean = False


        Try
            '审核过程
            '1.检查员工权限
            '   有没有生成单据的权限
            '2.检查单据状态
            '   单据状态是不是可以审核
            '       不是已审核
            '       不是作废的状态
            '3.数据库的操作
            '   更改单据状态
            '   写单据操作日志

            '9.21.2017新增
            If OC_Check_Ygqx("盘点单_存为正式单", True, "") = False Then Return False

            If Check_Dj_State_Flag Then
                If Ywdj_Read_State(Djbh, "盘点单", "作废") Then
                    MessageBox.Show("单据已被作废，不可以审核！")
                    Return False
                End If

                If Ywdj_Read_State(Djbh, "盘点单", "已审核") Then
                    MessageBox.Show("单据已经是审核状态，不可以再次审核！")
                    Return False
                End If
            End If


            ' Stock posting, the state change and the history entry commit together or not at all.
            CNmain.BeginTransaction()
            Translate_Flag = True

            If Dj_Do(Djbh) = False Then
                Return False
            End If

            If Ywdj_Set_State(Djbh, "盘点单", "已审核", True) = False Then
                Return False
            End If

            If Dj_Operation_History_Add("盘点单", Djbh, "审核单据", "") = False Then Return False


            CNmain.Commit()
            Translate_Flag = False
            Return True


        Catch ex As Exception
            If Translate_Flag Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Translate_Flag Then CNmain.Rollback()
            If IsNothing(Sdr) = False Then Sdr.Close()
        End Try
    End Function
    ''' <summary>
    ''' Reverses an audit. The sheet must be live and audited, and the user confirms when
    ''' Prompt_Flag is set. Dj_UnDo then removes its stock, the audited flag is cleared and "撤消审核"
    ''' is logged, all in one transaction. It uses the same permission key as auditing.
    ''' </summary>
    Public Function DJ_CxSH(ByVal Djbh As String, ByVal Prompt_Flag As Boolean) As Boolean
        Dim Sdr As OleDbDataReader = Nothing
        Dim Translate_Flag As Boolean = False


        Try
            '撤消审核过程
            '1.检查员工权限
            '2.检查单据状态
            '       不是作废的状态
            '       已经是审核状态
            '3.数据库的操作
            '   更改单据状态
            '   写单据操作日志

            '9.21.2017新增
            If OC_Check_Ygqx("盘点单_存为正式单", True, "") = False Then Return False

            If Ywdj_Read_State(Djbh, "盘点单", "作废") Then
                MessageBox.Show("单据已被作废，不可以撤消审核！")
                Return False
            End If
            If Ywdj_Read_State(Djbh, "盘点单", "已审核") = False Then
                MessageBox.Show("单据已经是待审核状态，不可以撤消审核！")
                Return False
            End If

            ' Answering No returns False before any transaction opens.
            If Prompt_Flag Then
                If MessageBox.Show("您确认要将单据:" & Djbh & "审核状态撤消吗？", "撤消审核", MessageBoxButtons.YesNo) = DialogResult.No Then Return False
            End If

            CNmain.BeginTransaction()
            Translate_Flag = True

            If Dj_UnDo(Djbh) = False Then
                Return False
            End If

            If Ywdj_Set_State(Djbh, "盘点单", "已审核", False) = False Then
                Return False
            End If

            If Dj_Operation_History_Add("盘点单", Djbh, "撤消审核", "") = False Then Return False


            CNmain.Commit()
            Translate_Flag = False
            Return True


        Catch ex As Exception
            If Translate_Flag Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Translate_Flag Then CNmain.Rollback()
            If IsNothing(Sdr) = False Then Sdr.Close()
        End Try
    End Function
    ''' <summary>
    ''' Deletes the single sheet through the shared delete routine. The three flags differ from
    ''' those Save_dj passes (True, False, False) when clearing an edited sheet.
    ''' </summary>
    Public Function DJ_Del(ByVal Djbh As String) As Boolean
        Return Ywdj_Del({Djbh}, "盘点单", False, True, True)
    End Function
#End Region

#Region "单据保存"

    ''' <summary>
    ''' Saves the form as a count sheet and returns its number. It returns "" when a check fails,
    ''' the user cancels or a step fails. Header and lines are written inside a transaction, and
    ''' stock is posted afterwards only for a formal save.
    ''' </summary>
    Private Function Save_dj() As String
        Dim Translate_Flag As Boolean = False
        Dim SAVE_DJ_IS_SUCCESS As String = ""
        Dim Sp As New Class_SP
        Dim Sdr As OleDbDataReader = Nothing

        Dim Spmx() As _DJStruct_Ywdj_MX = Nothing
        Dim ZB As _DJStruct_Ywdj_ZB = Nothing
        Dim spbh As String
        Dim Rec_count As Integer = -1


        Try
            ' These checks run before any dialog or transaction, so failing them changes nothing.
            If END_QCJZ(False) = False Then Return ""

            If Check_JZ_Date(DTPrq.Value) = False Then Return ""

            If Check_Dgv_Cpbh_Exist(DGV, Nothing) = False Then Return ""

            Dim sel As Frmdjsavetype_select
            sel = New Frmdjsavetype_select("盘点单")
            If sel Is Nothing OrElse sel.IsDisposed Then Return ""

            ' When editing a sheet that was already audited, btnyd is hidden in the save-type
            ' dialog.
            If Sou_djbh <> "" And Sou_Dj_Sh_Flag Then
                sel.btnyd.Visible = False
            End If

            Dim A As Integer
            Dim Sel_Result As DialogResult = sel.ShowDialog()

            sel.Dispose()

            ' Yes saves as formal, to be audited after commit, and No saves as pending. Closing
            ' the dialog any other way cancels before a transaction opens.
            Select Case Sel_Result
                Case DialogResult.Yes
                    Dj_Sh_Flag = True
                Case DialogResult.No
                    Dj_Sh_Flag = False
                Case Else
                    Return ""
            End Select

            Cursor = Cursors.WaitCursor


            ' From here every Return "" leaves Translate_Flag set, and the Finally block rolls the
            ' transaction back.
            CNmain.BeginTransaction()
            Translate_Flag = True

            ' Editing an existing sheet: Sou_djbh holds the number it was loaded under, and
            ' TxtDjbh the number to save under.
            If Sou_djbh <> "" Then
                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If

                ' A renamed sheet must not collide with an existing number (check mode -1). The
                ' comparison ignores case, so changing "pd001" to "PD001" is not treated as a
                ' rename.
                If Sou_djbh.ToUpper() <> TxtDjbh.Text.ToUpper() Then
                    If Check_Djbh_Exist_Flag("盘点单", TxtDjbh.Text, -1) Then
                        MessageBox.Show("当前单据编号已经有被使用，不可以重复！")
                        Return ""
                    End If
                End If

                ' Turning a pending sheet into a formal one is refused when the number is already
                ' found under check mode 1.
                If Sou_djbh <> "" And Sou_Dj_Sh_Flag = False And Dj_Sh_Flag = True Then
                    If Check_Djbh_Exist_Flag("盘点单", TxtDjbh.Text, 1) Then
                        MessageBox.Show("当前单据编号已经被审核,请检查！" & vbCrLf & vbCrLf & "1.是否重复审核此单据" & vbCrLf & "2.可以修改单据编号,再保存审核")
                        Return ""
                    End If
                End If

                ' An audited source sheet goes through Dj_ZF before deletion, while a pending one
                ' is deleted directly.
                If Sou_Dj_Sh_Flag Then
                    If Not Dj_ZF(Sou_djbh) Then Return ""
                End If


                ' Clears what is stored under the source number, so Ywdj_Add below can write the
                ' sheet again.
                If Ywdj_Del({Sou_djbh}, "盘点单", True, False, False) = False Then Return ""
            Else
                ' A new sheet whose typed number is taken gets a generated number. Otherwise the
                ' typed number is passed on to update the current serial.
                If Check_Djbh_Exist_Flag("盘点单", TxtDjbh.Text, -1) Then
                    TxtDjbh.Text = GetORSet_New_Djbh("盘点单", True, True)
                Else
                    Compute_Djbh_Lsh_And_Update_Currlsh("盘点单", TxtDjbh.Text)
                End If

                ' Checked after either branch, so an empty number from typing or generation stops
                ' the save.
                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If
            End If


            ZB = New _DJStruct_Ywdj_ZB
            Ywdj_Zb_Init(ZB)
            Spmx = Nothing

            ZB.Ywlx = "盘点单"
            ZB.Djbh = TxtDjbh.Text
            ZB.Dwbh = ""
            ZB.Dwlx = ""
            ' The header's void and audit flags come from form fields, and Already_SH_Flag records
            ' the save type chosen above.
            ZB.ZF = Dj_ZF_Flag
            ZB.Already_SH_Flag = Dj_Sh_Flag
            ZB.TH = False

            ZB.rq = DTPrq.Value
            ZB.ck = cmbck.Text
            ZB.Jsr = CmbJsr.GetGh()   '经手人员编号

            ZB.Dj_State = cmbDj_State.Text

            ZB.Jqbh = OC_Curr_jqbh
            ZB.Zdr = OC_Curr_Gh
            ZB.djbz = cmbdjbz.Text

            ' Totals are read from label text through CDec. Text that is not a number throws, and
            ' the Catch rolls back.
            ZB.Hjzl = CDec(lbhjzl.Text)

            ZB.Hjsl = CDec(Lbhjsl_PdSl.Text)
            ZB.Hjpd_Qsl = CDec(LBhjsl_pdqsl.Text)
            ZB.Hjpd_Yksl = CDec(Lbhjsl_yksl.Text)

            ZB.Hjcbje = CDec(Lbhjcb_Pd.Text)
            ZB.Hjpd_Qje = CDec(LBhjcb_pdq.Text)
            ZB.Hjpd_Ykje = CDec(lbhjcb_yk.Text)

            ZB.Sendywlx = cmbsendywlx.Text
            ZB.SendBz = cmbsendbz.Text


            ' Only rows with a product code are kept, and Rec_count counts kept rows only. With
            ' rows 0 and 2 filled and row 1 blank, Spmx gets indices 0 and 1. If no row is filled,
            ' Spmx is still Nothing when passed to Ywdj_Add.
            Rec_count = -1
            For A = 0 To DGV.Rows.Count - 1
                spbh = OC_DbFiledVal_Ret_StrVal(DGV.Rows(A).Cells("产品编号").Value.ToString())  '预填的数据spbh字段为空
                If spbh = "" Then Continue For

                Rec_count += 1

                ' Grows the array by one slot while keeping earlier lines.
                ReDim Preserve Spmx(Rec_count)

                Ywdj_Mxb_Init(Spmx(Rec_count))

                '单据编号
                Spmx(Rec_count).djbh = ZB.Djbh
                Spmx(Rec_count).Ywlx = "盘点单"
                Spmx(Rec_count).Already_SH_Flag = Dj_Sh_Flag

                '商品编号
                Spmx(Rec_count).Cpbh = spbh
                Spmx(Rec_count).Sl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(A).Cells("盘点数量").Value.ToString())
                Spmx(Rec_count).cbje = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(A).Cells("盘点成本金额").Value.ToString())
                Spmx(Rec_count).PD_Qsl =
                    OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(A).Cells("盘点前数量").Value.ToString())
                Spmx(Rec_count).PD_Qje =
                    OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(A).Cells("盘点前成本金额").Value.ToString())

                Spmx(Rec_count).PD_yksl =
                    OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(A).Cells("盈亏数量").Value.ToString())
                Spmx(Rec_count).PD_ykje =
                    OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(A).Cells("盈亏成本金额").Value.ToString())
                '备注
                Spmx(Rec_count).Bz = OC_DbFiledVal_Ret_StrVal(DGV.Rows(A).Cells("备注").Value.ToString())
                Spmx(Rec_count).Pc = OC_DbFiledVal_Ret_StrVal(DGV.Rows(A).Cells("批次").Value.ToString())

                Spmx(Rec_count).cbdj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(A).Cells("成本单价").Value.ToString())

                '9.24.2018
                Spmx(Rec_count).Dpzl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(A).Cells("单品重量").Value.ToString())
                Spmx(Rec_count).Zlxj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(A).Cells("重量小计").Value.ToString())


                ' The stored line's unit price and amount mirror its cost price and cost amount.
                Spmx(Rec_count).Dj = Spmx(Rec_count).cbdj
                Spmx(Rec_count).je = Spmx(Rec_count).cbje

                Spmx(Rec_count).Bzq = OC_DbFiledVal_Ret_StrVal(DGV.Rows(A).Cells("保质期").Value.ToString())
                Spmx(Rec_count).Scrq = OC_DbFiledVal_Ret_StrVal(DGV.Rows(A).Cells("生产日期").Value.ToString())
                Spmx(Rec_count).Dqrq = OC_DbFiledVal_Ret_StrVal(DGV.Rows(A).Cells("到期日期").Value.ToString())


            Next A

            If Ywdj_Add(ZB, Spmx, Nothing) = False Then Return ""

            ' The log action is "新增单据" when there was no source number and "更改单据" otherwise. The
            ' note is "正式单" or "待审核" by the chosen save type.
            If Dj_Operation_History_Add("盘点单", ZB.Djbh, IIf(Sou_djbh = "", "新增单据", "更改单据"), IIf(Dj_Sh_Flag, "正式单", "待审核")) = False Then Return ""

            '保存单据图片
            If ywdj_pic.ywdj_pic.ywdj_save("盘点单", TxtDjbh.Text, UC_ywdj_pic_list1) = False Then Return ""

            ' DJ_SH begins its own transaction on CNmain, so it runs only after this one commits.
            ' If the audit then fails, the saved sheet remains and "" is returned.
            CNmain.Commit()
            Translate_Flag = False

            If ZB.Already_SH_Flag Then
                If DJ_SH(ZB.Djbh, False, False) = False Then Return ""
            End If

            If wxxcx_in_djbh <> "" Then Wxxcx.MDL_wxxcx.deldj(wxxcx_in_djbh)

            Cursor = Cursors.Default
            ' Later saves from this form are treated as edits of the number just saved.
            Sou_djbh = TxtDjbh.Text

            MsgBox("保存操作完成！" & vbCrLf & vbCrLf & "单据编号:" & TxtDjbh.Text)

            If MsgBox("您现在要打印当前单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' For a formal sheet, the grid's stock quantities for the warehouse are refilled
                ' before printing, because auditing has just posted stock.
                If ZB.Already_SH_Flag Then
                    DGV.YwDjTable.Re_Fill_Kcsl(cmbck.Text, DGV)
                End If
                Prn_Dj("", False, "")
            End If

            Return TxtDjbh.Text

        Catch ex As Exception
            Cursor = Cursors.Default
            If Translate_Flag Then CNmain.Rollback()
            MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return ""
        Finally
            ' Rolls back when a Return "" left the transaction open. After the commit the flag is
            ' False, so nothing is undone.
            If IsNothing(Sdr) = False Then Sdr.Close()
            Cursor = Cursors.Default
            If Translate_Flag Then
                CNmain.Rollback()
            End If
        End Try
    End Function

#End Region


    ''' <summary>
    ''' Opens the grid settings menu at the mouse position as a modal dialog, disposes it, then
    ''' reruns Check_Qx.
    ''' </summary>
    Private Sub BtnDgvSet_Click(sender As Object, e As System.EventArgs) Handles BtnDgvSet.Click
        Dim Frmdgvmenu As frmDgvMenu

        Frmdgvmenu = New frmDgvMenu(Me, DGV, "", Nothing, Nothing)
        If Frmdgvmenu Is Nothing OrElse Frmdgvmenu.IsDisposed Then Exit Sub

        With Frmdgvmenu
            .Left = Control.MousePosition.X
            .Top = Control.MousePosition.Y
            Frmdgvmenu.ShowDialog()
            Frmdgvmenu.Dispose()
            Check_Qx()
        End With

    End Sub

    Private Sub BtnEdit_Click(sender As Object, e As System.EventArgs) Handles BtnEdit.Click
        With ContextMenuStrip_Edit
            .Show(Control.MousePosition.X, Control.MousePosition.Y)
        End With


    End Sub
    Private Sub 查看产品ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 查看产品ToolStripMenuItem.Click
        Look_Doc()
    End Sub
    ''' <summary>
    ''' Opens the product view for the current row's product code. With no current row, only a
    ''' prompt is shown.
    ''' </summary>
    Private Sub Look_Doc()
        If DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information)
        Else
            Sp.OPEN_window_SP_Look(DGV.Rows(DGV.CurrentRow.Index).Cells("产品编号").Value.ToString())
        End If
    End Sub

    Private Sub 插入空行ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 插入空行ToolStripMenuItem.Click
        DGV.Insert_Empty_Row()
    End Sub

    ''' <summary>
    ''' Each row-deleting action is followed by Re_Cmp_HjVal, so totals are recomputed for the
    ''' remaining rows.
    ''' </summary>
    Private Sub 删除选中行ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 删除选中行ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Del_Select_Row(Me.DGV)
        Re_Cmp_HjVal()
    End Sub
    Private Sub 删除产品间的空行ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 删除产品间的空行ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Del_Cp_Bettwen_Empty_Row(Me.DGV, "产品编号")
        Re_Cmp_HjVal()
    End Sub
    Private Sub 删除所有空行ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 删除所有空行ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Del_ALL_Empty_Row(Me.DGV, "产品编号", True)
        Re_Cmp_HjVal()
    End Sub
    ''' <summary>
    ''' Requires a warehouse to be chosen. Focus moves to the box only when it is visible and
    ''' enabled.
    ''' </summary>
    Private Function Check_input() As Boolean
        If cmbck.Text = "" Then
            MessageBox.Show("请先选择一个盘点的仓库！")
            If cmbck.Visible And cmbck.Enabled Then
                cmbck.Focus()
            End If
            Return False
        End If

        Return True

    End Function
End Class
