' Opens a saved business document in the form that matches its type string, loads it by its
' number, and returns the form to the caller. The single function first settles an action string.
' That is the caller's explicit state when one is given; otherwise it is "查看" for the two wage
' types, or "查看" versus "更改待审核单" depending on whether Ywdj_Read_State reports the document as
' "已审核". It then picks a form class by the type string and, for most types, hands it the action
' through Set_Window_Work_State before showing it. The form is shown, optionally minimized, and
' loaded through Load_Dj while a progress prompt is displayed. Nothing comes back when the number
' is empty, the type is not listed, or the form cannot be prepared.
Namespace MyDJ
Partial Module Mdl_金额_收款单_付款单
    ''' <summary>
    ''' djbh is the document number forwarded to Load_Dj, and Ywlx is the type name that selects the
    ''' form. _Windowstate_Min_flag minimizes the form after it is shown. Work_State_str, when not
    ''' empty, replaces the computed action. Copy_Flag, in the branches that read it, forces the
    ''' action to "新增" and, in most of them, is also forwarded to Load_Dj. The result is a visible,
    ''' loaded form or Nothing.
    ''' </summary>
    Public Function Ywdj_Look_DJ(ByVal djbh As String, ByVal Ywlx As String, Optional ByVal _Windowstate_Min_flag As Boolean = False _
                                 , Optional ByVal Work_State_str As String = "", Optional ByVal Copy_Flag As Boolean = False) As Form
        ' Action string given to Set_Window_Work_State. It is decided once before the type
        ' dispatch, and the copy-aware branches may overwrite it with "新增" just before use.
        Dim Action_str As String '操作类型
        ' Holds the approval check result. It is only read on the default path, where no explicit
        ' state was supplied and the type is not a wage type.
        Dim state_flag As Boolean

        ' An empty number returns before any approval lookup or form construction, so no window is
        ' ever created for it.
        If djbh = "" Then Return Nothing
        '先确定 操作类型 
        Action_str = ""
        ' The action is resolved for every non-empty number, even for types whose branch never
        ' reads Action_str (推送消息, 预付款单, 预收款单, 收款单, 付款单) and for unlisted types. Those calls still
        ' run the approval lookup when Work_State_str is empty.
        If Work_State_str = "" Then
            Select Case Ywlx
                ' The two wage types skip the approval lookup entirely and open as "查看" whenever
                ' the caller gives no explicit state.
                Case "工资单", "计件工资"
                    Action_str = "查看"
                Case Else
                    state_flag = False
                    ' The lookup is keyed by both number and type. The False assignment just above
                    ' is overwritten at once, so the flag comes solely from Ywdj_Read_State.
                    state_flag = Ywdj_Read_State(djbh, Ywlx, "已审核")
                    ' Example: Ywlx "销售报价" with Work_State_str "" opens as "查看" when the lookup
                    ' returns True, and as "更改待审核单" when it returns False.
                    If state_flag = True Then
                        '已审核过
                        Action_str = "查看"
                    Else
                        ' Documents not reported as approved open in the "更改待审核单" state rather
                        ' than plain viewing.
                        Action_str = "更改待审核单"
                    End If
            End Select

        Else
            ' An explicit state wins over both the wage-type default and the approval lookup and
            ' is passed through unchanged. A copy-aware branch with Copy_Flag True still replaces
            ' it with "新增".
            Action_str = Work_State_str

        End If
        ' Every Case repeats one sequence: construct, check, optionally set the work state, show,
        ' optionally minimize, and load under the prompt. Branches differ only in constructor
        ' arguments, whether Set_Window_Work_State is called, whether Copy_Flag switches the
        ' action, and whether Load_Dj receives Copy_Flag. A type without its own Case falls to
        ' Case Else and yields Nothing.
        Select Case Ywlx
            ' The message form is built with an empty string instead of the True argument the
            ' other forms get. It is given no work state, so Action_str and Copy_Flag have no
            ' effect on this path.
            Case "推送消息"
                Dim Dj = New frmyw_SendMessage("")

                ' A freshly constructed form can only fail this test through IsDisposed, that is,
                ' if it was disposed during construction. The caller then gets Nothing instead of
                ' an unusable form.
                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    ' The form is shown, and minimized if requested, before Load_Dj runs, so the
                    ' window is already on screen while the document is being read.
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    ' The progress prompt brackets only the Load_Dj call. If Load_Dj raises an
                    ' exception, the Close call is not reached and the exception leaves this
                    ' function with the form already shown.
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    ' Only the number is passed here; this form receives no type, action or copy
                    ' indicator.
                    .Load_Dj(djbh)
                    Call Prompt_Proc_Close()
                End With
                Return Dj

            ' From this branch on, most types call Set_Window_Work_State before Show. A False
            ' return disposes the form while it is still hidden and returns Nothing, so a rejected
            ' action leaves no window on screen.
            Case "生产任务单"
                Dim Dj = New frmyw_scrwd(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    ' The action arrives exactly as resolved above, because this branch never
                    ' consults Copy_Flag.
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    ' Show runs only after the work state was accepted, so the user never sees the
                    ' form in an unset state.
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh)
                    Call Prompt_Proc_Close()
                End With
                Return Dj


            ' Same sequence as 生产任务单, with Copy_Flag ignored.
            Case "生产流程表"
                Dim Dj = New frmyw_sclcb(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    ' Load_dj in lower case binds to the same member as Load_Dj, because Visual
                    ' Basic names are case-insensitive.
                    .Load_dj(djbh)
                    Call Prompt_Proc_Close()
                End With
                Return Dj

            Case "其它出库", "其它入库"
                ' One form class serves both miscellaneous stock types, and Ywlx is passed to its
                ' constructor together with True. A further type added to this Case must also be
                ' one that constructor handles.
                Dim Dj = New frmyw_qtcrk(Ywlx, True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh)
                    Call Prompt_Proc_Close()
                End With
                Return Dj
            ' Copy_Flag is ignored here, so a copy request opens the existing inquiry under the
            ' resolved action.
            Case "采购询价"
                Dim Dj = New frmyw_cgxj(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh)
                    Call Prompt_Proc_Close()
                End With
                Return Dj

            ' This is the first copy-aware branch. With Copy_Flag True, the action becomes "新增"
            ' and the flag is forwarded to Load_Dj. Example: an approved order with Copy_Flag True
            ' opens with action "新增" rather than "查看" and loads through Load_Dj(djbh, True).
            Case "采购订单"
                Dim Dj = New frmyw_cgdd(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    ' The override sits before Set_Window_Work_State. Moving it after that call
                    ' would leave the form with the approval-based action instead of "新增".
                    If Copy_Flag = True Then Action_str = "新增"
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    ' The two-argument overload receives the copy indicator alongside the number,
                    ' so the form decides how to treat the source document.
                    .Load_Dj(djbh, Copy_Flag)
                    Call Prompt_Proc_Close()
                End With
                Return Dj

            ' Copy handling matches 采购订单: the action is switched and Copy_Flag is forwarded.
            Case "外加工到货单"
                Dim Dj = New frmyw_wjgdhd(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Copy_Flag = True Then Action_str = "新增"
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh, Copy_Flag)
                    Call Prompt_Proc_Close()
                End With
                Return Dj
            ' Copy_Flag still switches the action to "新增" in this branch.
            Case "外加工验收单"
                Dim Dj = New frmyw_wjgys(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Copy_Flag = True Then Action_str = "新增"
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    ' Load_Dj here receives only the number, so Copy_Flag reaches this form only
                    ' through the "新增" action set above.
                    .Load_Dj(djbh)
                    Call Prompt_Proc_Close()
                End With
                Return Dj


            ' Copy handling matches 采购订单, including forwarding the flag to Load_Dj.
            Case "生产到货单"
                Dim Dj = New frmyw_scrkdhd(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Copy_Flag = True Then Action_str = "新增"
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh, Copy_Flag)
                    Call Prompt_Proc_Close()
                End With
                Return Dj

            ' Like 外加工验收单, a copy request changes the action.
            Case "生产验收单"
                Dim Dj = New frmyw_scrkys(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Copy_Flag = True Then Action_str = "新增"
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    ' Only the number is loaded; Copy_Flag is not passed on.
                    .Load_Dj(djbh)
                    Call Prompt_Proc_Close()
                End With
                Return Dj
            ' Copy-aware in the same way as 采购订单.
            Case "采购到货单"
                Dim Dj = New frmyw_cgdhd(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Copy_Flag = True Then Action_str = "新增"
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh, Copy_Flag)
                    Call Prompt_Proc_Close()
                End With
                Return Dj
            ' Copy_Flag is not read here; the contract form always receives the resolved action.
            Case "采购合同"

                Dim Dj = New frmyw_cght(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh)
                    Call Prompt_Proc_Close()
                End With
                Return Dj
            ' No copy handling; the action comes straight from the resolution step.
            Case "采购验收"

                Dim Dj = New frmyw_cgys(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh)
                    Call Prompt_Proc_Close()
                End With
                Return Dj
            ' Copy-aware: the action is switched to "新增" and the flag is forwarded to Load_Dj.
            Case "采购入库单"
                Dim Dj = New frmyw_cgrkd(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Copy_Flag = True Then Action_str = "新增"
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh, Copy_Flag)
                    Call Prompt_Proc_Close()
                End With
                Return Dj
            ' Unlike 采购入库单 above, this inbound form ignores Copy_Flag.
            Case "生产入库单"
                Dim Dj = New frmyw_scrkd(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh)
                    Call Prompt_Proc_Close()
                End With
                Return Dj
            ' No copy handling; approved quotations open as "查看", and others open as "更改待审核单"
            ' unless the caller overrides.
            Case "销售报价"
                Dim Dj = New frmyw_xsbj(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh)
                    Call Prompt_Proc_Close()
                End With
                Return Dj
            ' Copy_Flag is not read here.
            Case "销售合同"

                Dim Dj = New frmyw_xsht(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh)
                    Call Prompt_Proc_Close()
                End With
                Return Dj
            ' Copy-aware, with both the action override and the forwarded flag.
            Case "销售订单"

                Dim Dj = New frmyw_xsdd(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Copy_Flag = True Then Action_str = "新增"
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh, Copy_Flag)
                    Call Prompt_Proc_Close()
                End With
                Return Dj
            ' Copy-aware in the same way as 销售订单.
            Case "销售出库单"

                Dim Dj = New frmyw_xsckd(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Copy_Flag = True Then Action_str = "新增"
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh, Copy_Flag)
                    Call Prompt_Proc_Close()
                End With
                Return Dj
            ' Copy-aware in the same way as 销售订单.
            Case "领料出库单"

                Dim Dj = New frmyw_llckd(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Copy_Flag = True Then Action_str = "新增"
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh, Copy_Flag)
                    Call Prompt_Proc_Close()
                End With
                Return Dj
            ' No copy handling; the form receives the resolved action only.
            Case "形态转换单"

                Dim Dj = New frmyw_xtzhd(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh)
                    Call Prompt_Proc_Close()
                End With
                Return Dj
            ' Copy_Flag is not read here.
            Case "盘点单"

                Dim Dj = New frmyw_pdd(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh)
                    Call Prompt_Proc_Close()
                End With
                Return Dj
            ' Copy-aware, with the action override and the forwarded flag.
            Case "转仓单"

                Dim Dj = New frmyw_zcd(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Copy_Flag = True Then Action_str = "新增"
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh, Copy_Flag)
                    Call Prompt_Proc_Close()
                End With
                Return Dj
            ' No copy handling.
            Case "报损单"

                Dim Dj = New frmyw_bsd(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh)
                    Call Prompt_Proc_Close()
                End With
                Return Dj
            ' No copy handling; the sequence matches 报损单.
            Case "报废单"

                Dim Dj = New frmyw_bfd(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh)
                    Call Prompt_Proc_Close()
                End With
                Return Dj
            ' No copy handling.
            Case "调价单"

                Dim Dj = New frmyw_chtjd(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh)
                    Call Prompt_Proc_Close()
                End With
                Return Dj
            ' Copy_Flag is not read here, unlike the 外加工到货单 branch.
            Case "外加工出库单"

                Dim Dj = New frmyw_wjgckd(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh)
                    Call Prompt_Proc_Close()
                End With
                Return Dj
            ' No copy handling.
            Case "外加工入库单"

                Dim Dj = New frmyw_wjgrkd(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh)
                    Call Prompt_Proc_Close()
                End With
                Return Dj
            ' No copy handling.
            Case "其它收入"

                Dim Dj = New frmyw_qtsr(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh)
                    Call Prompt_Proc_Close()
                End With
                Return Dj
            ' No copy handling; the sequence matches the other forms built with True.
            Case "费用支出"


                Dim Dj = New frmyw_fyzc(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh)
                    Call Prompt_Proc_Close()
                End With
                Return Dj

            ' For this type the action is "查看" unless the caller supplied Work_State_str, because
            ' the resolution step never runs the approval lookup for wage types.
            Case "工资单"
                Dim Dj = New frmyw_yg_gzd(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh)
                    Call Prompt_Proc_Close()
                End With
                Return Dj

            ' No copy handling.
            Case "委托外加工单"
                Dim Dj = New frmyw_wtwjgd(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh)
                    Call Prompt_Proc_Close()
                End With
                Return Dj
            ' Shares the wage-type rule: the action is "查看" unless Work_State_str overrides it.
            Case "计件工资"
                Dim Dj = New frmyw_yg_jjgzd(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh)
                    Call Prompt_Proc_Close()
                End With
                Return Dj

            Case "借入", "借入还回", "借出", "借出还回"

                ' The four borrow and return types share one form class, which receives Ywlx in
                ' its constructor just as frmyw_qtcrk does.
                Dim Dj = New frmyw_jq(Ywlx, True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    If Not .Set_Window_Work_State(Action_str) Then
                        .Dispose()
                        Return Nothing
                    End If
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh)
                    Call Prompt_Proc_Close()
                End With
                Return Dj

            ' The advance-payment forms skip Set_Window_Work_State, so neither Action_str nor
            ' Copy_Flag influences them. They are shown immediately after construction.
            Case "预付款单"
                Dim Dj = New frmyw_yfkd(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    ' load_dj in lower case resolves to the same member name under Visual Basic's
                    ' case-insensitive binding.
                    .load_dj(djbh)
                    Call Prompt_Proc_Close()
                End With
                Return Dj

            ' Same handling as 预付款单: no work state and no copy support.
            Case "预收款单"
                Dim Dj = New frmyw_yskd(True)

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .load_dj(djbh)
                    Call Prompt_Proc_Close()
                End With
                Return Dj
            Case "收款单"
                ' Receipts and payments use parameterless constructors and receive no work state.
                ' Only the number and the minimize flag affect how they open.
                Dim Dj = New frmyw_sk()

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh)
                    Call Prompt_Proc_Close()
                End With
                Return Dj
            Case "付款单"
                ' Mirrors the 收款单 branch with the payment form.
                Dim Dj = New frmyw_fk()

                If Dj Is Nothing OrElse Dj.IsDisposed = True Then
                    Return Nothing
                End If
                With Dj
                    .Show()
                    If _Windowstate_Min_flag = True Then
                        .WindowState = FormWindowState.Minimized
                    End If
                    Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

                    .Load_Dj(djbh)
                    Call Prompt_Proc_Close()
                End With
                Return Dj


            ' Types not listed return Nothing. By this point, though, the approval lookup may
            ' already have run in the resolution step.
            Case Else

                Return Nothing

        End Select

    End Function

End Module
End Namespace
