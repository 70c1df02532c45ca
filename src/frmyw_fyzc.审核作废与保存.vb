' Handles the lifecycle of a 费用支出 expense bill: saving it as a draft or formal bill, auditing,
' un-auditing, voiding, un-voiding and deleting it, plus small form handlers. Every state change
' opens a transaction on CNmain. It then checks or changes the amount posting through Dj_Do or
' Dj_UnDo, flips the state flag with Ywdj_Set_State and writes an operation-history row. It
' commits only if every step returns True. Dj_Do and Dj_UnDo both load the header through
' Read_Dj_fyzc_fyzc first. Save_dj rebuilds an edited bill by voiding and deleting the old one,
' then inserts the new header and detail rows.
Imports lanrinia.MyDJ
Imports lanrinia.MyProg

Partial Public Class frmyw_fyzc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 作废单据
    ''' </summary>
    Public Function Dj_ZF(ByVal Djbh As String) As Boolean
        Dim Rs As OleDb.OleDbDataReader = Nothing
        Dim Isok As Boolean = False

        Try
            ' Voiding is refused twice over: for a bill that is already voided, and for one that
            ' has been settled through a receipt or payment bill.
            If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "费用支出", "作废") = True Then
                MessageBox.Show("单据已被作废，不可以重复作废！")
                Return False
            End If
            If Mdl_金额_收款单_付款单.Ywdj_Check_Alread_Dk_Flag("费用支出", Djbh) = True Then
                MessageBox.Show("单据已结款，不可以作废！" & vbCrLf & vbCrLf & "您可以使用【收、付款单】取消结款!")
                Return False
            End If
            ' The audit state is read before the transaction begins, because it decides whether
            ' the amount posting must be removed inside it.
            Dim IsShState As Boolean = Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "费用支出", "已审核")

            CNmain.BeginTransaction()
            ' Isok marks an open transaction; any Return False from here on leaves it True, so the
            ' Finally block rolls the work back.
            Isok = True
            If IsShState Then
                ' Only an audited bill has an amount posting, so only then is it reversed before
                ' the void flag is set.
                If Dj_UnDo(Djbh) = False Then Return False
            End If
            If Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "费用支出", "作废", True) = False Then Return False
            If Mdl_公共子程序.Dj_Operation_History_Add("费用支出", Djbh, "作废单据", "") = False Then Return False

            CNmain.Commit()
            ' Clearing Isok after Commit keeps the Finally block from rolling back committed work.
            Isok = False
            Return True
        Catch ex As Exception
            If Isok Then CNmain.Rollback()
            MessageBox.Show("单据作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally

            If Isok Then CNmain.Rollback()
            If IsNothing(Rs) = False Then Rs.Close()

        End Try

    End Function

    Private Function Read_Dj_fyzc_fyzc(ByVal Djbh As String, ByVal Ywlx As String, ByRef Rq As Date, ByRef Djbz As String, ByRef Dwlx As String, ByRef Dwbh As String,
                                      ByRef SH_Flag As Boolean, ByRef ZF_Flag As Boolean, ByRef Hjje As Decimal,
                                      ByRef Jsfs As String, ByRef Jsr As String, ByRef Jqbh As String) As Boolean
        Read_Dj_fyzc_fyzc = False
        Dim Rs As OleDb.OleDbDataReader = Nothing
        Try
            ' Single quotes in the bill number and business type are doubled so they stay inside
            ' the SQL string literals.
            SqlStr = "select 结算方式,经手人,机器编号,单据备注,日期,单位类型_单位编号,单位类型,单据编号,合计金额,已审核,作废 from [收入费用] where [单据编号]='" & Replace(Djbh, "'", "''") & "' and 业务类型='" & Replace(Ywlx, "'", "''") & "'"
            If Not IsNothing(Rs) Then Rs.Close()
            CNmain.RunSql(SqlStr.ToString, Rs)
            ' Only the first matching row is read; when no row matches, the ByRef outputs keep the
            ' values the caller passed in.
            If Rs.HasRows Then

                Rs.Read()
                ' These columns are cast directly, so a NULL in any of them raises a conversion
                ' exception, which is reported and returns False; only 合计金额 goes through the
                ' helper.
                Rq = Rs("日期")
                Jsfs = Rs("结算方式")
                Jsr = Rs("经手人")
                Jqbh = Rs("机器编号")
                Dwbh = Rs("单位类型_单位编号")
                Dwlx = Rs("单位类型")
                Djbz = Rs("单据备注")
                Hjje = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Rs("合计金额"))
                SH_Flag = Rs("已审核")
                ZF_Flag = Rs("作废")
                Read_Dj_fyzc_fyzc = True
            Else
                Read_Dj_fyzc_fyzc = False
            End If

        Catch ex As Exception
            MsgBox("读取单据记录出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            ' The reader is closed on every path, including the successful one.
            If Not IsNothing(Rs) Then Rs.Close()

        End Try

    End Function

    ''' <summary>
    ''' Posts the amount of an existing bill: it reads the stored header and fills a _DJStruct_Jeb
    ''' from it, then adds it through JEB_Add. It runs inside the caller's transaction and opens
    ''' none of its own.
    ''' </summary>
    Private Function Dj_Do(ByVal djbh As String) As Boolean
        Try
            Dim djrq As Date
            Dim djbz As String = ""
            Dim Hjje As Decimal = 0
            Dim Dwtype As String = ""
            Dim Dwtype_Dwbh As String = ""
            Dim Zf_Flag As Boolean = False
            Dim SH_Flag As Boolean = False
            Dim Jsfs As String = ""
            Dim Jsr As String = ""
            Dim Jqbh As String = ""
            ' A missing bill returns False without a message, and the caller then rolls back.
            If Read_Dj_fyzc_fyzc(djbh, "费用支出", djrq, djbz, Dwtype, Dwtype_Dwbh, SH_Flag, Zf_Flag, Hjje, Jsfs, Jsr, Jqbh) = False Then Return False

            Dim Str_Jeb As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Jeb

            Str_Jeb.Ywlx = "费用支出"
            Str_Jeb.Djbh = djbh
            Str_Jeb.Rq = djrq
            Str_Jeb.DwType = Dwtype
            Str_Jeb.DwType_Dwbh = Dwtype_Dwbh
            Str_Jeb.Bz = djbz

            Str_Jeb.Jsfs = Jsfs
            Str_Jeb.Jsr = Jsr
            Str_Jeb.Jqbh = Jqbh

            ' The sign depends on the party type: a 客户 bill posts 合计金额 as is, while 供应商 and 公司
            ' post it negated, e.g. 500 for a 供应商 gives Je = -500. Any other type leaves Je at its
            ' default.
            Select Case Str_Jeb.DwType
                Case "客户"
                    Str_Jeb.Je = Hjje
                Case "供应商"
                    Str_Jeb.Je = Hjje * -1
                Case "公司"
                    Str_Jeb.Je = Hjje * -1
            End Select

            If MyDJ.Mdl_金额_收款单_付款单.JEB_Add(Str_Jeb, True) = False Then
                Return False
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的DO操作失败！" & vbCrLf & ex.Message)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Removes the amount posting that Dj_Do created. The header is read only to get the party type
    ''' and party number that Jeb_Del needs to find the posting.
    ''' </summary>
    Private Function Dj_UnDo(ByVal djbh As String)
        Try
            Dim djrq As Date
            Dim djbz As String = ""
            Dim Hjje As Decimal = 0
            Dim Dwtype As String = ""
            Dim Dwtype_Dwbh As String = ""
            Dim Zf_Flag As Boolean = False
            Dim SH_Flag As Boolean = False

            Dim Jsfs As String = ""
            Dim Jsr As String = ""
            Dim Jqbh As String = ""
            If Read_Dj_fyzc_fyzc(djbh, "费用支出", djrq, djbz, Dwtype, Dwtype_Dwbh, SH_Flag, Zf_Flag, Hjje, Jsfs, Jsr, Jqbh) = False Then Return False

            If MyDJ.Mdl_金额_收款单_付款单.Jeb_Del("费用支出", djbh, Dwtype, Dwtype_Dwbh) = False Then
                Return False
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的UnDO操作失败！" & vbCrLf & ex.Message)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' 撤消作废
    ''' </summary>
    Public Function Dj_CXZF(ByVal Djbh As String) As Boolean
        Dim Rs As OleDb.OleDbDataReader = Nothing
        Dim Isok As Boolean = False

        Try
            ' Un-voiding is refused unless the void flag is currently set; unlike voiding, it has
            ' no settled check.
            If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "费用支出", "作废") = False Then
                MessageBox.Show("单据状态已经不是作废单据，不可以撤消作废！")
                Return False
            End If
            Dim IsShState As Boolean = Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "费用支出", "已审核")

            CNmain.BeginTransaction()
            Isok = True
            If IsShState Then
                ' Mirrors Dj_ZF: an audited bill had its posting removed when voided, so the
                ' posting is recreated before the void flag is cleared.
                If Dj_Do(Djbh) = False Then Return False
            End If
            If Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "费用支出", "作废", False) = False Then Return False
            If Mdl_公共子程序.Dj_Operation_History_Add("费用支出", Djbh, "撤消作废", "") = False Then Return False

            If Isok = True Then CNmain.Commit()
            Isok = False
            Return True
        Catch ex As Exception
            If Isok Then CNmain.Rollback()
            MessageBox.Show("单据撤消作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally

            If Isok Then CNmain.Rollback()
            If IsNothing(Rs) = False Then Rs.Close()

        End Try

    End Function


    ''' <summary>
    ''' 单据审核,已录入数据的暂存单据审核,或存为正式单审核
    ''' </summary>
    ''' <param name="Djbh">单据编号</param>
    ''' <param name="Prompt_Sh_Select_Window_Flag">是否显示单据审核窗体选项</param>
    Public Function DJ_SH(ByVal Djbh As String, ByVal Prompt_Sh_Select_Window_Flag As Boolean, ByVal Check_Dj_State_Flag As Boolean) As Boolean
        Dim Rs As OleDb.OleDbDataReader = Nothing
        Dim Isok As Boolean = False

        Try
            ' The permission check runs first, so a user without 费用支出_存为正式单 cannot audit even when
            ' the state checks are skipped.
            If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("费用支出_存为正式单", True, "") = False Then Return False

            ' Save_dj passes False here, because it has just saved the bill and wants the posting
            ' made without the void or audited checks.
            If Check_Dj_State_Flag Then
                If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "费用支出", "作废") = True Then
                    MessageBox.Show("单据已被作废，不可以审核！")
                    Return False
                End If
                If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "费用支出", "已审核") = True Then
                    MessageBox.Show("单据已经是审核状态，不可以再次审核！")
                    Return False
                End If
            End If

            CNmain.BeginTransaction()
            Isok = True
            ' The posting is made before the audited flag is set; if either step fails, both are
            ' rolled back together.
            If Dj_Do(Djbh) = False Then Return False
            If Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "费用支出", "已审核", True) = False Then Return False
            If Mdl_公共子程序.Dj_Operation_History_Add("费用支出", Djbh, "审核单据", "") = False Then Return False


            CNmain.Commit()
            Isok = False
            Return True
        Catch ex As Exception
            If Isok Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally

            If Isok Then CNmain.Rollback()
            If IsNothing(Rs) = False Then Rs.Close()

        End Try

    End Function
    ''' <summary>
    ''' 单据撤消审核
    ''' </summary>
    ''' <param name="Djbh">单据编号</param>
    Public Function DJ_CxSH(ByVal Djbh As String, ByVal Prompt_Flag As Boolean) As Boolean
        Dim Rs As OleDb.OleDbDataReader = Nothing
        Dim Isok As Boolean = False

        Try
            If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("费用支出_存为正式单", True, "") = False Then Return False

            ' Un-auditing needs the bill to be audited, not voided and not settled, and these
            ' checks run in that order, each with its own message.
            If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "费用支出", "作废") = True Then
                MessageBox.Show("单据已被作废，不可以撤消审核！")
                Return False
            End If
            If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "费用支出", "已审核") = False Then
                MessageBox.Show("单据已经是待审核状态，不可以撤消审核！")
                Return False
            End If
            If Mdl_金额_收款单_付款单.Ywdj_Check_Alread_Dk_Flag("费用支出", Djbh) = True Then
                MessageBox.Show("单据已结款，不可以撤消审核！" & vbCrLf & vbCrLf & "您可以使用【收、付款单】取消结款!")
                Return False
            End If

            ' The confirmation is asked before the transaction begins, so answering No changes
            ' nothing.
            If Prompt_Flag Then
                If MessageBox.Show("您确认要将单据:" & Djbh & "审核状态撤消吗？", "撤消审核", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Return False
            End If

            CNmain.BeginTransaction()
            Isok = True

            ' The posting is removed first, then the audited flag is cleared, so a bill is never
            ' left pending while still posted.
            If Dj_UnDo(Djbh) = False Then Return False
            If Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "费用支出", "已审核", False) = False Then Return False
            If Mdl_公共子程序.Dj_Operation_History_Add("费用支出", Djbh, "撤消审核", "") = False Then Return False

            CNmain.Commit()
            Isok = False
            Return True
        Catch ex As Exception
            If Isok Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally

            If Isok Then CNmain.Rollback()
            If IsNothing(Rs) = False Then Rs.Close()

        End Try

    End Function

    ''' <summary>
    ''' 暂存单删除
    ''' </summary>
    ''' <param name="Djbh">单据编号</param>
    Public Function DJ_Del(ByVal Djbh As String) As Boolean
        Dim IsOK As Boolean
        ' Ywdj_Del takes an array of numbers, so the single number is wrapped in a one-element
        ' array.
        Dim 单据编号(0) As String
        单据编号(0) = Djbh
        IsOK = Mdl_金额_收款单_付款单.Ywdj_Del(单据编号, "费用支出", False, True, True)
        DJ_Del = IsOK
    End Function

    ''' <summary>
    ''' Saves the form as a new bill or as a replacement for the loaded one (Sou_djbh). It returns
    ''' the saved bill number, or "" when a check fails, the user cancels or any step fails.
    ''' </summary>
    Private Function Save_dj() As String
        Dim Isok As Boolean = False
        Dim Rs As OleDb.OleDbDataReader = Nothing
        Dim Dj_Save_Type_Select As Frmdjsavetype_select
        Dim select_result As Integer
        Dim str_Dj_Struct As Mdl_金额_收款单_付款单._DJStruct_Qtsr_Fyzc_MX()
        Dim Mx_index As Integer = -1
        Dim i As Integer
        Dim Mx_lb As String
        Dim Str_Qtsr_Fyzc As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Qtsr_Fyzc
        Try
            ' Three checks run before any dialog: the form content, END_QCJZ, and whether the bill
            ' date may still be booked (Check_JZ_Date).
            If Check_Save() = False Then Return ""
            If MyProg.Mdl_公共子程序.END_QCJZ(False) = False Then Return ""
            If MyProg.Mdl_公共子程序.Check_JZ_Date(DTPrq.Value) = False Then Return ""

            Dj_Save_Type_Select = New Frmdjsavetype_select("费用支出")
            If Dj_Save_Type_Select Is Nothing OrElse Dj_Save_Type_Select.IsDisposed Then Return ""

            ' When an existing bill that was audited is being edited, btnyd is hidden in the
            ' save-type dialog.
            If Sou_djbh <> "" And Sou_Dj_Sh_Flag Then
                Dj_Save_Type_Select.btnyd.Visible = False
            End If

            select_result = Dj_Save_Type_Select.ShowDialog()
            Dj_Save_Type_Select.Dispose()
            ' Only the results 6 and 7 continue: 6 saves a formal bill (Dj_Sh_Flag True) and 7 a
            ' draft; any other dialog result returns "" before the transaction starts.
            Select Case select_result
                Case 4 + 2
                    '正式单
                    Dj_Sh_Flag = True
                Case 4 + 3
                    '暂存单
                    Dj_Sh_Flag = False
                Case Else
                    Return ""
            End Select

            Me.Cursor = Cursors.WaitCursor
            CNmain.BeginTransaction()
            Isok = True

            ' A non-empty Sou_djbh means an existing bill is being edited; an empty one means a
            ' new bill.
            If Sou_djbh <> "" Then

                If Txtdjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If

                ' Both numbers are upper-cased before the comparison, so the duplicate check runs
                ' only when the two numbers differ beyond case.
                If Sou_djbh.ToUpper <> Txtdjbh.Text.ToUpper Then
                    ' The -1 argument asks whether the number is used by any bill.
                    If Mdl_公共子程序.Check_Djbh_Exist_Flag("费用支出", Txtdjbh.Text, -1) Then
                        MessageBox.Show("当前单据编号已经有被使用，不可以重复！")
                        Return ""
                    End If
                End If


                '如果 保存单据的编号不为空,且原Sou_Dj_Sh_Flag为 未审核, 而现在 dj_Sh_Flag为已审核
                If Sou_djbh <> "" And Sou_Dj_Sh_Flag = False And Dj_Sh_Flag = True Then
                    '检查单据编号是否已被审核
                    If Mdl_公共子程序.Check_Djbh_Exist_Flag("费用支出", Txtdjbh.Text, 1) Then
                        MessageBox.Show("当前单据编号已经被审核,请检查！" & vbCrLf & vbCrLf & "1." & "是否重复审核此单据" & vbCrLf & "2." & "可以修改单据编号,再保存审核")
                        Return ""
                    End If
                End If

                '如果原单据是已审核单据,因现在是按修改单据处理的,则要先作废保存的单据编号
                If Sou_Dj_Sh_Flag Then
                    ' An audited original is voided first, so its amount posting is reversed
                    ' before its rows are deleted.
                    If Dj_ZF(Sou_djbh) = False Then Return ""
                End If
                '把原单据编号的单据整单及对应的明细全部Del
                If Mdl_金额_收款单_付款单.Ywdj_Del({Sou_djbh}, "费用支出", True, False, False) = False Then Return ""

            Else
                '不是修改单据,就要新增一个单据编号
                Txtdjbh.Text = MyDJBH.Mdl_单据编号.GetORSet_New_Djbh("费用支出", True, True)
                If Txtdjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If
            End If

            Str_Qtsr_Fyzc = Nothing
            str_Dj_Struct = Nothing

            Str_Qtsr_Fyzc.Ywlx = "费用支出"

            ' The party is taken from whichever radio button is checked; 公司 has no party number,
            ' so DwType_Dwbh is empty.
            If Optdwtype_kh.Checked Then
                Str_Qtsr_Fyzc.DwType = "客户"
                Str_Qtsr_Fyzc.DwType_Dwbh = Uc_kh1.GetBh()
            End If
            If Optdwtype_gys.Checked Then
                Str_Qtsr_Fyzc.DwType = "供应商"
                Str_Qtsr_Fyzc.DwType_Dwbh = Uc_Gys1.GetBh()
            End If
            If Optdwtype_gs.Checked Then
                Str_Qtsr_Fyzc.DwType = "公司"
                Str_Qtsr_Fyzc.DwType_Dwbh = ""
            End If
            Str_Qtsr_Fyzc.Djbh = Txtdjbh.Text
            Str_Qtsr_Fyzc.Rq = DTPrq.Value
            Str_Qtsr_Fyzc.Jsr = cmbjsr.GetGh()

            Str_Qtsr_Fyzc.Zdr = txtgh.Text
            Str_Qtsr_Fyzc.Fp_code = txtfp_code.Text
            Str_Qtsr_Fyzc.DK_flag = chkdk_flag.Checked
            Str_Qtsr_Fyzc.sfkd_djbh = txtsfkd_djbh.Text
            Str_Qtsr_Fyzc.fp_lx = cmbfp_lx.Text
            Str_Qtsr_Fyzc.fp_rq = txtfp_rq.Text

            Str_Qtsr_Fyzc.Djbz = cmbdjbz.Text
            Str_Qtsr_Fyzc.Jqbh = OC_Curr_jqbh
            ' The text is converted implicitly, so non-numeric text raises an exception that rolls
            ' back the save.
            Str_Qtsr_Fyzc.Hjje = txthjje.Text
            Str_Qtsr_Fyzc.Jsfs = cmbjsfs.Text
            Str_Qtsr_Fyzc.Dj_State = cmbDj_State.Text
            Str_Qtsr_Fyzc.ZF = Dj_ZF_Flag
            Str_Qtsr_Fyzc.Already_SH_Flag = Dj_Sh_Flag
            Str_Qtsr_Fyzc.Shr = ""

            Str_Qtsr_Fyzc.Sendywlx = cmbsendywlx.Text
            Str_Qtsr_Fyzc.SendBz = cmbsendbz.Text

            Mx_index = -1
            ' Grid rows with an empty 费用类别 are skipped, and the array grows one slot per kept row.
            ' For example, rows with categories "", "A" and "B" give a two-element array holding A
            ' at 0 and B at 1; with no categories at all, str_Dj_Struct stays Nothing.
            For i = 0 To Me.DGV.Rows.Count - 1
                Mx_lb = Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows(i).Cells("费用类别").Value.ToString)
                If Mx_lb = "" Then Continue For
                Mx_index = Mx_index + 1
                ReDim Preserve str_Dj_Struct(Mx_index)

                str_Dj_Struct(Mx_index).Ywlx = "费用支出"
                str_Dj_Struct(Mx_index).Djbh = Txtdjbh.Text
                str_Dj_Struct(Mx_index).LB = Mx_lb
                str_Dj_Struct(Mx_index).Je = Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Me.DGV.Rows(i).Cells("金额").Value.ToString)
                str_Dj_Struct(Mx_index).Bz = Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows(i).Cells("摘要").Value.ToString)

            Next

            If MyDJ.Mdl_金额_收款单_付款单.Qtsr_Fyzc_Add(Str_Qtsr_Fyzc, str_Dj_Struct) = False Then Return ""

            ' The history row records whether this was a new or a changed bill, and whether it was
            ' saved as formal or pending.
            If Mdl_公共子程序.Dj_Operation_History_Add("费用支出", Str_Qtsr_Fyzc.Djbh, IIf(Sou_djbh = "", "新增单据", "更改单据"), IIf(Dj_Sh_Flag, "正式单", "待审核")) = False Then
                Return ""
            End If
            ' The attached pictures are saved inside the same transaction, so a picture failure
            ' undoes the whole save.
            If ywdj_pic.ywdj_save("费用支出", Txtdjbh.Text, UC_ywdj_pic_list1) = False Then Return ""

            CNmain.Commit()
            Isok = False

            ' Auditing runs only after the save is committed, in its own transaction, so a failed
            ' audit leaves the bill saved and returns "".
            If Str_Qtsr_Fyzc.Already_SH_Flag Then
                If DJ_SH(Str_Qtsr_Fyzc.Djbh, False, False) = False Then Return ""
            End If

            Me.Cursor = Cursors.Default

            ' Storing the saved number in Sou_djbh makes the next save of this form an edit of the
            ' same bill, not a new one.
            Sou_djbh = Txtdjbh.Text
            MsgBox("保存操作完成！" & vbCrLf & vbCrLf & "单据编号:" & Txtdjbh.Text)

            If MsgBox("您现在要打印当前单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then Prn_Dj("", False, "")
            Return Txtdjbh.Text

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            If Isok Then CNmain.Rollback()
            MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return ""
        Finally
            If IsNothing(Rs) = False Then Rs.Close()
            Me.Cursor = Cursors.Default
            If Isok Then CNmain.Rollback()
        End Try

    End Function
    Private Sub BtnLook_History_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook_History.Click
        MyProg.Mdl_公共子程序.Dj_Operation_History_Look("费用支出", Txtdjbh.Text)
    End Sub

    Private Sub BtnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Mdl_公共子程序.Show_Help("费用支出")
    End Sub

    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim Frmtemp As frmDgvMenu
        ' The column menu opens at the mouse pointer, and permissions are reapplied through
        ' Check_Qx after it closes.
        Frmtemp = New frmDgvMenu(Me, Me.DGV, "", Me.DGVCOL_name, Me.Get_DGVCOL_DispFlag)
        Frmtemp.Left = MousePosition.X
        Frmtemp.Top = MousePosition.Y
        Frmtemp.ShowDialog()
        Frmtemp.Dispose()
        Check_Qx()
    End Sub

    Private Sub BtnLB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLB.Click
        Call MyProg.Mdl_公共子程序.Set_Lb("费用")
        ' After the categories are edited, SysVal_read reloads the 费用 category values.
        SysVal_read("费用")
    End Sub

    ''' <summary>
    ''' One handler serves all three party-type radio buttons. The supplier panel is moved onto the
    ''' customer panel's spot, so at most one of them shows in that place at a time; 公司 hides both.
    ''' </summary>
    Private Sub Optdwtype_kh_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Optdwtype_gs.CheckedChanged, Optdwtype_gys.CheckedChanged, Optdwtype_kh.CheckedChanged
        Pangys.Location = Pankh.Location

        If Optdwtype_gs.Checked Then
            Me.Pankh.Visible = False
            Me.Pangys.Visible = False
        End If

        If Optdwtype_gys.Checked Then
            Me.Pangys.Visible = True
            Me.Pankh.Visible = False
        End If

        If Optdwtype_kh.Checked Then
            Me.Pankh.Visible = True
            Me.Pangys.Visible = False
        End If

    End Sub

    Private Sub Re_Cmp_JE()
        Dim Hjje As Decimal = 0
        ' IsNumeric guards the conversion, so empty or non-numeric text leaves Hjje at 0.
        If IsNumeric(txthjje.Text) Then Hjje = txthjje.Text

    End Sub

    Private Sub btnfind_dj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_dj.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_费用支出查询()
    End Sub

    Private Sub lbdispic_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbdispic.LinkClicked
        ' Each click flips the picture list's visibility, and lbdispic_text then sets the link
        ' caption to match.
        UC_ywdj_pic_list1.Visible = Not UC_ywdj_pic_list1.Visible
        lbdispic_text()
    End Sub
    Private Sub lbdispic_text()
        If UC_ywdj_pic_list1.Visible Then
            lbdispic.Text = "点击隐藏单据图片 ▲"
        Else
            lbdispic.Text = "点击添加单据图片 ▼"
        End If
    End Sub
    Private Sub dtpfp_rq_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpfp_rq.ValueChanged
        ' The invoice date is kept as text in txtfp_rq, formatted with OC_format_Date, and Save_dj
        ' reads that text into fp_rq.
        txtfp_rq.Text = dtpfp_rq.Value.ToString(OC_format_Date)
    End Sub
End Class
