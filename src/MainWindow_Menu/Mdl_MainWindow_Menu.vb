Namespace MainWindow_Menu
''' <summary>
''' Entry points for main-menu commands. Functions return the opened window, or Nothing when it was
''' not shown, so callers can keep working with it. Subs just open the window.
''' </summary>
Module Mdl_MainWindow_Menu
#Region "消息-推送消息-任务管理-任务安排"
    ''' <summary>
    ''' default_souywlx is handed straight to the window's constructor. Show is modeless and returns
    ''' at once, so the caller gets a window that is already on screen and still open.
    ''' </summary>
    Public Function Menu_推送消息(ByVal default_souywlx As String) As frmyw_SendMessage
        Dim wind As New frmyw_SendMessage(default_souywlx)
        ' New never yields Nothing in VB, so this guard can only fire when the form's own
        ' constructor has already disposed it. The same guard recurs in every opener below.
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        ' Unlike most entry openers below, this one never calls Set_Window_Work_State. Once the
        ' form survives construction, it is always shown and returned.
        wind.Show()
        Return wind
    End Function
    ''' <summary>
    ''' Returns Nothing only when the query window is already disposed after construction. Otherwise
    ''' the caller gets the same instance that was shown and queried.
    ''' </summary>
    Public Function Menu_推送消息查询() As frmyw_SendMessage_find
        Dim wind As New frmyw_SendMessage_find()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        wind.Show()
        ' Find_sp runs after Show, so the query runs against an already visible window.
        wind.Find_sp()
        Return wind
    End Function


#End Region
    
#Region "主菜单按钮"
    ''' <summary>
    ''' Both parameters are ByRef but neither is reassigned, so the caller's references are
    ''' unchanged. In WinForms a control has one parent, so adding a tree that already sits in
    ''' another container moves it into Pan.
    ''' </summary>
    Public Sub Load_UCleftTree(ByRef UClefttree As UC_LeftTree, ByRef Pan As Panel)
        ' The tree is added to the panel and docked to fill it, so it resizes with the panel.
        Pan.Controls.Add(UClefttree)
        UClefttree.Dock = DockStyle.Fill
    End Sub

#Region "资料"
    ''' <summary>
    ''' Sub openers hand no reference back. The window must pass two gates: it must not have been
    ''' disposed by its constructor, and Set_Window_Work_State("") must return True. Failing the
    ''' second gate disposes the window before it is ever shown.
    ''' </summary>
    Public Sub Menu_产品资料()
        Dim wind As New frmDoc_Find
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Exit Sub
        wind.Show()

    End Sub
    ''' <summary>
    ''' Cpbh is the constructor's second argument. ShowDialog is modal, so this Sub does not return
    ''' until the user closes the window.
    ''' </summary>
    Public Sub Menu_产品组装关系(ByVal Cpbh As String)
        Dim wind As New frmDOC_Zzsq("", Cpbh)
        wind.ShowDialog()
    End Sub

    ''' <summary>
    ''' Uses the same two gates as Menu_产品资料 before the customer find window is shown.
    ''' </summary>
    Public Sub Menu_客户信息()
        Dim wind As New frmkh_Find
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Exit Sub
        wind.Show()
        ' SysVal_read runs only after the window is shown. It is skipped when the state check
        ' disposes the window.
        SysVal_read("客户")
    End Sub
    ''' <summary>
    ''' Mirrors Menu_客户信息 with the supplier find window. SysVal_read receives 供应商 instead of 客户.
    ''' </summary>
    Public Sub Menu_供应商信息()
        Dim wind As New frmgys_Find
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Exit Sub
        wind.Show()
        ' Exit Sub on the line above leaves first when the state check fails, so this read is
        ' reached only for a window that is actually on screen.
        SysVal_read("供应商")
    End Sub
#End Region

#Region "采购"
    ''' <summary>
    ''' This is the first of the function openers that use both gates. The caller gets either the
    ''' visible window or Nothing, never a disposed form.
    ''' </summary>
    Public Function Menu_采购询价() As frmyw_cgxj
        Dim wind As New frmyw_cgxj(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        ' In a single-line If, every statement after Then runs only when the condition holds,
        ' including the one after the colon. So the window is disposed and Nothing is returned
        ' only when Set_Window_Work_State reports False. Callers of these Menu_ functions must
        ' check for Nothing.
        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Return Nothing
        ' Show is reached only after both checks pass, so the returned reference always points to
        ' a window the user can see.
        wind.Show()
        Return wind
    End Function
    ''' <summary>
    ''' Same flow as Menu_采购询价, with the purchase-contract form type as the return type.
    ''' </summary>
    Public Function Menu_采购合同() As frmyw_cght
        Dim wind As New frmyw_cght(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Return Nothing
        wind.Show()
        Return wind
    End Function
    ''' <summary>
    ''' Same two-gate flow again, returning the purchase-order form or Nothing.
    ''' </summary>
    Public Function Menu_采购订单() As frmyw_cgdd
        Dim wind As New frmyw_cgdd(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Return Nothing
        wind.Show()
        Return wind
    End Function
#Region "生产到货与验收"
    ''' <summary>
    ''' Only the disposed guard applies here. There is no Set_Window_Work_State gate, and this Sub
    ''' returns no reference.
    ''' </summary>
    Public Sub Menu_生产到货管理()
        Dim wind As New frmyw_scrkdhd_admin
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    ''' <summary>
    ''' Function opener with both gates. Its return type is frmyw_scrkdhd, unlike the Sub above,
    ''' which opens frmyw_scrkdhd_admin.
    ''' </summary>
    Public Function Menu_生产到货() As frmyw_scrkdhd
        Dim wind As New frmyw_scrkdhd(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Return Nothing
        wind.Show()
        Return wind
    End Function
    ''' <summary>
    ''' Same shape as Menu_生产到货管理: disposed guard only, shown modelessly, nothing returned.
    ''' </summary>
    Public Sub Menu_生产验收管理()
        Dim wind As New frmyw_scrkys_admin
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    ''' <summary>
    ''' Two-gate function opener, returning the frmyw_scrkys instance or Nothing.
    ''' </summary>
    Public Function Menu_生产验收() As frmyw_scrkys
        Dim wind As New frmyw_scrkys(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Return Nothing
        wind.Show()
        Return wind
    End Function
    ''' <summary>
    ''' Same guard-only shape. Each call builds a fresh instance, so repeated clicks can leave
    ''' several copies open.
    ''' </summary>
    Public Sub Menu_外加工到货管理()
        Dim wind As New frmyw_wjgdhd_admin
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_外加工验收管理()
        Dim wind As New frmyw_wjgys_admin
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    ''' <summary>
    ''' Two-gate function opener for frmyw_wjgdhd.
    ''' </summary>
    Public Function Menu_外加工到货() As frmyw_wjgdhd
        Dim wind As New frmyw_wjgdhd(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Return Nothing
        wind.Show()
        Return wind
    End Function
    ''' <summary>
    ''' Two-gate function opener for frmyw_wjgys.
    ''' </summary>
    Public Function Menu_外加工验收() As frmyw_wjgys
        Dim wind As New frmyw_wjgys(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Return Nothing
        wind.Show()
        Return wind
    End Function
#End Region
    ''' <summary>
    ''' Two-gate function opener. A False from Set_Window_Work_State means the caller receives
    ''' Nothing and no window appears.
    ''' </summary>
    Public Function Menu_采购到货() As frmyw_cgdhd
        Dim wind As New frmyw_cgdhd(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Return Nothing
        wind.Show()
        Return wind
    End Function

    ''' <summary>
    ''' Same flow as Menu_采购到货, for frmyw_cgys.
    ''' </summary>
    Public Function Menu_采购验收() As frmyw_cgys
        Dim wind As New frmyw_cgys(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Return Nothing
        wind.Show()
        Return wind
    End Function

    Public Function Menu_采购入库() As frmyw_cgrkd
        Dim wind As New frmyw_cgrkd(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        ' frmyw_cgrkd serves both purchase receipt and purchase return, and Dj_TH_Flag is the only
        ' difference from Menu_采购退货. It is set before Set_Window_Work_State and Show, so both of
        ' those run with the final mode already in place.
        wind.Dj_TH_Flag = False

        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Return Nothing
        wind.Show()
        Return wind
    End Function
    ''' <summary>
    ''' Identical to Menu_采购入库 except that Dj_TH_Flag is True. Both return frmyw_cgrkd, so a caller
    ''' cannot tell the two modes apart from the return type alone.
    ''' </summary>
    Public Function Menu_采购退货() As frmyw_cgrkd
        Dim wind As New frmyw_cgrkd(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        wind.Dj_TH_Flag = True

        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Return Nothing
        wind.Show()
        Return wind
    End Function

#End Region
#Region "销售"

    ''' <summary>
    ''' Two-gate function opener for the sales quotation form.
    ''' </summary>
    Public Function Menu_销售报价() As frmyw_xsbj
        Dim wind As New frmyw_xsbj(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Return Nothing
        wind.Show()
        Return wind
    End Function
    ''' <summary>
    ''' Two-gate function opener for frmyw_xsht.
    ''' </summary>
    Public Function Menu_销售合同() As frmyw_xsht
        Dim wind As New frmyw_xsht(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Return Nothing
        wind.Show()
        Return wind
    End Function
    ''' <summary>
    ''' Two-gate function opener for frmyw_xsdd.
    ''' </summary>
    Public Function Menu_销售订单() As frmyw_xsdd
        Dim wind As New frmyw_xsdd(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Return Nothing
        wind.Show()
        Return wind
    End Function

    Public Function Menu_销售出库() As frmyw_xsckd
        Dim wind As New frmyw_xsckd(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        ' Same pairing as purchasing: Menu_销售出库 and Menu_销售退货 build the same form and differ only
        ' in Dj_TH_Flag.
        wind.Dj_TH_Flag = False

        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Return Nothing
        wind.Show()
        Return wind
    End Function
    ''' <summary>
    ''' Differs from Menu_销售出库 only by setting Dj_TH_Flag to True before the state check.
    ''' </summary>
    Public Function Menu_销售退货() As frmyw_xsckd
        Dim wind As New frmyw_xsckd(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        wind.Dj_TH_Flag = True
        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Return Nothing
        wind.Show()
        Return wind
    End Function

#End Region
#Region "生产"
    ''' <summary>
    ''' Two-gate function opener for frmyw_scrwd.
    ''' </summary>
    Public Function Menu_生产任务() As frmyw_scrwd
        Dim wind As New frmyw_scrwd(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Return Nothing
        wind.Show()
        Return wind
    End Function
#End Region
#Region "库存"
    ''' <summary>
    ''' The inventory openers in this region share the two-gate shape: build with True, check for
    ''' disposal, check the state, then show and return.
    ''' </summary>
    Public Function Menu_库存盘点() As frmyw_pdd
        Dim wind As New frmyw_pdd(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Return Nothing
        wind.Show()
        Return wind
    End Function
    ''' <summary>
    ''' Two-gate function opener for frmyw_zcd.
    ''' </summary>
    Public Function Menu_库存转仓() As frmyw_zcd
        Dim wind As New frmyw_zcd(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Return Nothing
        wind.Show()
        Return wind
    End Function
    ''' <summary>
    ''' Two-gate function opener for frmyw_bsd.
    ''' </summary>
    Public Function Menu_库存报损() As frmyw_bsd
        Dim wind As New frmyw_bsd(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Return Nothing
        wind.Show()
        Return wind
    End Function
    ''' <summary>
    ''' Two-gate function opener for frmyw_bfd.
    ''' </summary>
    Public Function Menu_库存报废() As frmyw_bfd
        Dim wind As New frmyw_bfd(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Return Nothing
        wind.Show()
        Return wind
    End Function
    ''' <summary>
    ''' Two-gate function opener for frmyw_chtjd.
    ''' </summary>
    Public Function Menu_存货调价() As frmyw_chtjd
        Dim wind As New frmyw_chtjd(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Return Nothing
        wind.Show()
        Return wind
    End Function
#End Region
#Region "外加工"
    
    Public Function Menu_外加工出库() As frmyw_wjgckd
        Dim wind As New frmyw_wjgckd(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        ' The outside-processing, material-issue and production-receipt openers follow the same
        ' pattern: one form class per pair, with Dj_TH_Flag set before the state check.
        wind.Dj_TH_Flag = False

        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Return Nothing
        wind.Show()
        Return wind
    End Function
    ''' <summary>
    ''' Same form class as Menu_外加工出库. Only the True flag differs, set before Set_Window_Work_State
    ''' sees the window.
    ''' </summary>
    Public Function Menu_外加工出库退货() As frmyw_wjgckd
        Dim wind As New frmyw_wjgckd(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        wind.Dj_TH_Flag = True

        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Return Nothing
        wind.Show()
        Return wind
    End Function
    ''' <summary>
    ''' Dj_TH_Flag is False here and True in Menu_外加工入库退货. Otherwise the two openers are the same.
    ''' </summary>
    Public Function Menu_外加工入库() As frmyw_wjgrkd
        Dim wind As New frmyw_wjgrkd(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        wind.Dj_TH_Flag = False

        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Return Nothing
        wind.Show()
        Return wind
    End Function
    ''' <summary>
    ''' Return-mode twin of Menu_外加工入库.
    ''' </summary>
    Public Function Menu_外加工入库退货() As frmyw_wjgrkd
        Dim wind As New frmyw_wjgrkd(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        wind.Dj_TH_Flag = True

        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Return Nothing
        wind.Show()
        Return wind
    End Function

#End Region

#End Region
#Region "财务"

    ''' <summary>
    ''' Applies the state gate like the entry functions but is a Sub, so the caller cannot reach the
    ''' window afterwards.
    ''' </summary>
    Public Sub Menu_其它收入()
        Dim wind As New frmyw_qtsr(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Exit Sub
        wind.Show()
    End Sub
    ''' <summary>
    ''' Same gated Sub shape as Menu_其它收入, for frmyw_fyzc.
    ''' </summary>
    Public Sub Menu_费用支出()
        Dim wind As New frmyw_fyzc(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Exit Sub
        wind.Show()
    End Sub
    ''' <summary>
    ''' No state gate. frmyw_sk is built without arguments and shown as soon as the disposed check
    ''' passes.
    ''' </summary>
    Public Sub Menu_收款()
        Dim wind As New frmyw_sk
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub

    ''' <summary>
    ''' Built with True but opened without a Set_Window_Work_State call, unlike the gated entry
    ''' windows.
    ''' </summary>
    Public Sub Menu_预收款单()
        Dim wind As New frmyw_yskd(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    ''' <summary>
    ''' Guard-only opener for frmyw_fk, which takes no constructor arguments.
    ''' </summary>
    Public Sub Menu_付款()
        Dim wind As New frmyw_fk()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    ''' <summary>
    ''' Same guard-only shape as Menu_预收款单.
    ''' </summary>
    Public Sub Menu_预付款单()
        Dim wind As New frmyw_yfkd(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
#Region "财务统计"
    ''' <summary>
    ''' Report windows open modelessly, and every call constructs a new instance. The caller keeps
    ''' running while the report stays open.
    ''' </summary>
    Public Sub Menu_公司收支明细表()
        Dim wind As New frmreport_gsszmxb
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    ''' <summary>
    ''' Guard-only modeless report opener.
    ''' </summary>
    Public Sub Menu_现金银行收支表()
        Dim wind As New frmreport_xjyhszb
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub

    ''' <summary>
    ''' Guard-only modeless report opener.
    ''' </summary>
    Public Sub Menu_现金银行收支明细()
        Dim wind As New frmreport_xjyhszmx
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub

#End Region
#End Region
#Region "生产管理"

    ''' <summary>
    ''' Function opener without a state gate. It returns Nothing only when the new form is already
    ''' disposed.
    ''' </summary>
    Public Function Menu_组装预览() As frmzzyl
        Dim wind As New frmzzyl()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        wind.Show()
        Return wind
    End Function
    Public Sub Menu_借入_借入还回_借出_借出还回(ByVal ywlx As String)

        ' ywlx goes straight to frmyw_jq, so one form class serves all four borrow and give-back
        ' kinds named in the method.
        Dim wind As New frmyw_jq(ywlx, True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        ' A False result disposes the window before it is shown, so nothing appears for that ywlx
        ' and the Sub just ends.
        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Exit Sub
        wind.Show()

    End Sub
    ''' <summary>
    ''' Built with True but shown with only the disposed guard, without a state gate.
    ''' </summary>
    Public Sub Menu_委托外加工单()
       
        Dim wind As New frmyw_wtwjgd(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()

    End Sub
#Region "工资统计"
    ''' <summary>
    ''' Guard-only opener, built with True.
    ''' </summary>
    Public Sub Menu_工序单价表()

        Dim wind As New frmyw_yg_gxdjb(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()

    End Sub
    Public Sub Menu_录入计件工资()
        Dim wind As New frmyw_yg_jjgzd(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        ' The wage entry windows pass 新增 to Set_Window_Work_State, while the other entry windows
        ' pass an empty string.
        If wind.Set_Window_Work_State("新增") = False Then wind.Dispose() : Exit Sub
        wind.Show()

    End Sub
#End Region
    ''' <summary>
    ''' Dj_TH_Flag is False here and True in Menu_领料出库退货. The two are otherwise line for line the
    ''' same.
    ''' </summary>
    Public Function Menu_领料出库() As frmyw_llckd
        Dim wind As New frmyw_llckd(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        wind.Dj_TH_Flag = False

        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Return Nothing
        wind.Show()
        Return wind
    End Function
    ''' <summary>
    ''' Return-mode twin of Menu_领料出库, returning the same form type.
    ''' </summary>
    Public Function Menu_领料出库退货() As frmyw_llckd
        Dim wind As New frmyw_llckd(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        wind.Dj_TH_Flag = True

        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Return Nothing
        wind.Show()
        Return wind
    End Function

    ''' <summary>
    ''' Dj_TH_Flag is set to False before the state check. Menu_生产入库退货 sets it to True.
    ''' </summary>
    Public Function Menu_生产入库() As frmyw_scrkd
        Dim wind As New frmyw_scrkd(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        wind.Dj_TH_Flag = False

        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Return Nothing
        wind.Show()
        Return wind
    End Function
    ''' <summary>
    ''' Guard-only opener, without a state gate and without a returned reference.
    ''' </summary>
    Public Sub Menu_生产入库管理()
        Dim wind As New frmyw_scrkd_admin()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Function Menu_生产入库退货() As frmyw_scrkd
        Dim wind As New frmyw_scrkd(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Return Nothing
        wind.Dj_TH_Flag = True

        If wind.Set_Window_Work_State("") = False Then wind.Dispose() : Return Nothing
        wind.Show()
        Return wind
    End Function
#Region "工资管理"

    ''' <summary>
    ''' A False from Set_Window_Work_State("新增") disposes the window before it is seen. As a Sub,
    ''' this gives the caller nothing back.
    ''' </summary>
    Public Sub Menu_录入工资单()
        Dim wind As New frmyw_yg_gzd(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        If wind.Set_Window_Work_State("新增") = False Then wind.Dispose() : Exit Sub
        wind.Show()
    End Sub
    ''' <summary>
    ''' Guard-only opener for the wage statistics window.
    ''' </summary>
    Public Sub Menu_员工工资统计()
        Dim wind As New frmyw_yg_report_yggz()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub

#End Region
#End Region
#Region "系统设置"
#Region "表格设置"
    Public Sub Menu_清除所有表格的格式设置()
        ' Any result other than OK from frmenter, such as cancelling or closing it, ends the Sub
        ' before the confirmation box.
        Dim frm当前 As New frmenter("表格设置")
        ' Each restricted action first needs frmenter to close with OK. The string passed differs
        ' by action: 表格设置 here, 系统设置 for the price, document-deletion and rebuild actions, and
        ' 系统日志_查看 for the log.
        If frm当前.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        ' Answering No leaves every grid layout untouched. Only Yes continues to the delete.
        If MessageBox.Show("您确认现在要清除所有设置过的表格显示格式吗？" & vbCrLf & vbCrLf & "此操作会把表格显示格式还原成系统初始默认时的状态", "提示", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
        Try
            ' Del_All_table and the reload share one Try. A failure in the delete skips
            ' Read_DGV_Alig_Format_Width and shows the exception message instead of the success
            ' box.
            Dim table As New Class_Col_Order(Nothing, "")
            ' Del_All_table runs first. If it throws, nothing after it in the Try runs.
            table.Del_All_table()
            Read_DGV_Alig_Format_Width()
            ' Reached only when both the delete and the reload finish without throwing.
            MessageBox.Show("操作成功！")
        Catch ex As Exception
            ' ex.Message is placed after a line break, so the exception text shows under 操作失败！.
            MessageBox.Show("操作失败！" & vbCrLf & ex.Message)
        End Try
    End Sub
#End Region
#Region "记忆单价"
    ''' <summary>
    ''' There are two gates before the delete: frmenter must return OK, and then the YesNo box must
    ''' return Yes.
    ''' </summary>
    Public Sub Menu_删除所有记忆的客户单价_all()
        Dim frm当前 As New frmenter("系统设置")
        If frm当前.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        If MessageBox.Show("你确认要删除所有客户的记忆的销售单价吗？", "提示", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
        Try
            ' Only rows with 单位类型 '客户' are removed, so supplier prices in the same 记忆价格 table
            ' stay. The delete * form is Access (Jet) SQL syntax.
            CNmain.RunSql("delete * from 记忆价格 where 单位类型='客户'")
            ' Shown only when RunSql returns without throwing. Any exception goes to the Catch and
            ' shows 操作失败！ with its message.
            MessageBox.Show("操作成功！")
        Catch ex As Exception
            MessageBox.Show("操作失败！" & vbCrLf & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Gates on frmenter, then lets the user pick a customer name or 所有 in frmselect_cmb and asks
    ''' for a confirmation that names the choice. Only then does it delete inside Try. Cancelling a
    ''' dialog or answering No leaves 记忆价格 untouched.
    ''' </summary>
    Public Sub Menu_删除记忆的客户单价()
        Dim frm当前 As New frmenter("系统设置")
        If frm当前.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        ' Built before any dialog but used only inside the Try, where it turns the chosen name
        ' into the 单位编号 value.
        Dim class_kh As New Class_Kh
        Dim kh_name As String = ""

        ' The title and the list of this picker are filled here, before ShowDialog.
        Dim table As New frmselect_cmb
        table.Text = "选择客户"
        table.cmbmc.Items.Add("所有")
        Dim i As Integer
        ' If SysVal_Khinfo is an empty array, GetUpperBound(0) is -1, so the loop does not run and
        ' only 所有 is offered.
        For i = 0 To SysVal_Khinfo.GetUpperBound(0)
            ' Names are added in array order after 所有, so combo index i + 1 holds
            ' SysVal_Khinfo(i).Mc. For example, the first customer lands at index 1.
            table.cmbmc.Items.Add(SysVal_Khinfo(i).Mc)
        Next
        ' 所有 is preselected, so pressing OK without changing the choice targets every customer.
        table.cmbmc.Text = "所有"
        If table.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit Sub

        ' The combo's Text is read, not an index, so the displayed name is what the branch below
        ' and Get_kh_BH receive.
        kh_name = table.cmbmc.Text

        ' The literal 所有 is the entry added first to the list. Any chosen text equal to it deletes
        ' prices for every customer, so a customer whose name is 所有 cannot be chosen on its own.
        If kh_name = "所有" Then
            If MessageBox.Show("你确认要删除所有客户的记忆的销售单价吗？", "提示", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
        Else
            If MessageBox.Show("你确认要删除客户:【" & kh_name & "】 的记忆的销售单价吗？", "提示", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
        End If
        Try
            ' The 所有 test is repeated inside the Try to choose between the broad delete and the
            ' per-customer one.
            If kh_name = "所有" Then
                ' Same statement as Menu_删除所有记忆的客户单价_all. Rows with 单位类型 供应商 are kept.
                CNmain.RunSql("delete * from 记忆价格 where 单位类型='客户'")
            Else
                ' Single quotes in the looked-up number are doubled so the value stays inside the
                ' SQL string literal. For example, a number a'b is sent as 'a''b'.
                CNmain.RunSql("delete * from 记忆价格 where 单位类型='客户' and 单位编号='" & Replace(class_kh.Get_kh_BH(kh_name), "'", "''") & "'")

            End If

            ' Reached only when the chosen delete, and for a single customer the Get_kh_BH lookup,
            ' finish without throwing.
            MessageBox.Show("操作成功！")
        Catch ex As Exception
            MessageBox.Show("操作失败！" & vbCrLf & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Supplier counterpart of the customer _all delete. Only rows with 单位类型 供应商 are removed, so
    ''' customer prices stay.
    ''' </summary>
    Public Sub Menu_删除所有记忆的供应商单价_all()
        Dim frm当前 As New frmenter("系统设置")
        If frm当前.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        If MessageBox.Show("你确认要删除所有供应商的记忆的采购单价吗？", "提示", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
        Try
            CNmain.RunSql("delete * from 记忆价格 where 单位类型='供应商'")
            MessageBox.Show("操作成功！")
        Catch ex As Exception
            MessageBox.Show("操作失败！" & vbCrLf & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Same gates and picker flow as Menu_删除记忆的客户单价, using the supplier list and lookup.
    ''' </summary>
    Public Sub Menu_删除记忆的供应商单价()
        Dim frm当前 As New frmenter("系统设置")
        If frm当前.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        Dim class_gys As New Class_GYS
        Dim gys_name As String = ""

        Dim table As New frmselect_cmb
        table.Text = "选择供应商"
        table.cmbmc.Items.Add("所有")
        Dim i As Integer
        ' When SysVal_Gysinfo is an empty array, GetUpperBound(0) is -1, so only 所有 is offered.
        For i = 0 To SysVal_Gysinfo.GetUpperBound(0)
            table.cmbmc.Items.Add(SysVal_Gysinfo(i).Mc)
        Next
        ' Preselecting 所有 means an unchanged OK deletes the prices of every supplier.
        table.cmbmc.Text = "所有"
        If table.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit Sub

        gys_name = table.cmbmc.Text

        ' The supplier variant mirrors the customer one, with 单位类型 '供应商', SysVal_Gysinfo and
        ' Get_Gys_BH. The same 所有 sentinel rule applies.
        If gys_name = "所有" Then
            If MessageBox.Show("你确认要删除所有供应商的记忆的采购单价吗？", "提示", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
        Else
            If MessageBox.Show("你确认要删除供应商:【" & gys_name & "】 的记忆的采购单价吗？", "提示", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
        End If
        Try
            If gys_name = "所有" Then
                CNmain.RunSql("delete * from 记忆价格 where 单位类型='供应商'")
            Else
                ' Get_Gys_BH runs inside the Try, so a failing lookup is reported by the Catch
                ' like a failing delete. Its single quotes are doubled before the text is placed
                ' in the SQL.
                CNmain.RunSql("delete * from 记忆价格 where 单位类型='供应商' and 单位编号='" & Replace(class_gys.Get_Gys_BH(gys_name), "'", "''") & "'")


            End If

            ' Success is reported only when neither the lookup nor RunSql threw.
            MessageBox.Show("操作成功！")
        Catch ex As Exception
            MessageBox.Show("操作失败！" & vbCrLf & ex.Message)
        End Try

    End Sub
#End Region
#Region "删除单据"
    ''' <summary>
    ''' frmDel_DJ opens modally, and only after frmenter closes with OK. The caller is blocked until
    ''' the user closes it.
    ''' </summary>
    Public Sub Menu_删除单据()
        Dim frm当前 As New frmenter("系统设置")
        If frm当前.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        Dim wind As New frmDel_DJ
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.ShowDialog()
    End Sub
#End Region
#Region "系统重建"
    ''' <summary>
    ''' Same frmenter gate as document deletion, then Frmsys_re_Creat opens modally.
    ''' </summary>
    Public Sub Menu_系统重建()
        Dim frm当前 As New frmenter("系统设置")
        If frm当前.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        Dim wind As New Frmsys_re_Creat
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.ShowDialog()
    End Sub
#End Region
#Region "系统日志"
    ''' <summary>
    ''' After the log-viewing check passes, frmreport_sysrec opens modelessly, so this Sub returns
    ''' while the log stays open.
    ''' </summary>
    Public Sub Menu_系统日志()
        Dim frm当前 As New frmenter("系统日志_查看")
        If frm当前.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        Dim wind As New frmreport_sysrec
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
#End Region
#Region "关于系统"
    ''' <summary>
    ''' No guard and no password. The about box opens modally straight away.
    ''' </summary>
    Public Sub Menu_关于系统()
        Dim frm当前 As New frmabout
        frm当前.ShowDialog()
    End Sub
#End Region
#Region "系统录入期初库存"
    ''' <summary>
    ''' Modal opening. The caller waits until the opening-stock entry window closes.
    ''' </summary>
    Public Sub Menu_录入商品的期初库存成本单价()
        Dim wind As New frmsys_qc_sp
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.ShowDialog()
    End Sub

    ''' <summary>
    ''' Modal opening, as for the other opening-balance entries.
    ''' </summary>
    Public Sub Menu_录入客户的期初应收款()
        Dim wind As New frmsys_qc_kh
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.ShowDialog()
    End Sub

    ''' <summary>
    ''' Modal opening, as for the other opening-balance entries.
    ''' </summary>
    Public Sub Menu_录入供应商的期初应付款()
        Dim wind As New frmsys_qc_gys
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.ShowDialog()
    End Sub

#End Region
    
    ''' <summary>
    ''' Guard-only modeless opener.
    ''' </summary>
    Public Sub Menu_业务进度表()
        Dim wind As New frmreport_ywjdb
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
        
    Public Sub Menu_公司信息()
        Dim wind As New FrmSet_gsxx(True)

        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.ShowDialog()
        ' A form shown with ShowDialog is hidden, not disposed, when it closes. So it is disposed
        ' here explicitly once the dialog returns.
        wind.Dispose()
    End Sub
    ''' <summary>
    ''' Same dispose-after-dialog pattern as Menu_公司信息.
    ''' </summary>
    Public Sub Menu_员工信息与权限()
        Dim wind As New FrmYgxx_Find("", "")

        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.ShowDialog()
        wind.Dispose()
    End Sub

    ''' <summary>
    ''' Also disposed right after the modal dialog returns, like the two openers above.
    ''' </summary>
    Public Sub Menu_协议范本()
        Dim wind As New frmhtfb_find


        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.ShowDialog()
        wind.Dispose()

    End Sub
   
#End Region

    ''' <summary>
    ''' This opener and its neighbours build the window, apply only the disposed guard and show it
    ''' modelessly, handing no reference back.
    ''' </summary>
    Public Sub Menu_生产任务单查询()
        Dim wind As New frmyw_scrwd_find()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_生产任务单管理()
        Dim wind As New frmyw_scrwd_admin()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub

    Public Sub Menu_采购询价单查询()
        Dim wind As New frmyw_cgxj_find()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub

    Public Sub Menu_采购询价单管理()
        Dim wind As New frmyw_cgxj_admin()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_采购合同查询()
        Dim wind As New frmyw_cght_find()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_采购合同管理()
        Dim wind As New frmyw_cght_admin()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub

    Public Sub Menu_采购订单查询()
        Dim wind As New frmyw_cgdd_find()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_采购订单管理()
        Dim wind As New frmyw_cgdd_admin()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub

    ''' <summary>
    ''' Guard-only opener. A new instance is created on every call.
    ''' </summary>
    Public Sub Menu_外加工到货单查询()
        Dim wind As New frmyw_wjgdhd_find()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_外加工验收单查询()
        Dim wind As New frmyw_wjgys_find()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub


    
    Public Sub Menu_生产到货单查询()
        Dim wind As New frmyw_scrkdhd_find()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_生产验收单查询()
        Dim wind As New frmyw_scrkys_find()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub


    ''' <summary>
    ''' Guard-only query opener.
    ''' </summary>
    Public Sub Menu_采购到货单查询()
        Dim wind As New frmyw_cgdhd_find()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_采购到货管理()
        Dim wind As New frmyw_cgdhd_admin
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_采购验收单查询()
        Dim wind As New frmyw_cgys_find()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_采购验收单管理()
        Dim wind As New frmyw_cgys_admin()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub

    Public Sub Menu_采购入库单查询()
        Dim wind As New frmyw_cgrkd_Find()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_采购入库单管理()
        Dim wind As New frmyw_cgrkd_admin()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub


    ''' <summary>
    ''' Sales query and management windows use the same guard-only modeless shape.
    ''' </summary>
    Public Sub Menu_销售报价查询()
        Dim wind As New frmyw_xsbj_find()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_销售报价管理()
        Dim wind As New frmyw_xsbj_admin()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_销售合同查询()
        Dim wind As New frmyw_xsht_find()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_销售合同管理()
        Dim wind As New frmyw_xsht_admin()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_销售订单查询()
        Dim wind As New frmyw_xsdd_find()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_销售订单管理()
        Dim wind As New frmyw_xsdd_admin()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub


    ''' <summary>
    ''' Guard-only opener, with no Dj_TH_Flag, unlike the sales-issue entry openers.
    ''' </summary>
    Public Sub Menu_销售出库单查询()
        Dim wind As New frmyw_xsckd_find()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_销售出库管理()
        Dim wind As New frmyw_xsckd_admin()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub


    Public Sub Menu_领料出库单查询()
        Dim wind As New frmyw_llckd_find()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub

    Public Sub Menu_领料出库管理()
        Dim wind As New frmyw_llckd_admin()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub

    Public Sub Menu_生产入库单查询()
        Dim wind As New frmyw_scrkd_find()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
 

    ''' <summary>
    ''' Inventory query and management windows use the guard-only shape.
    ''' </summary>
    Public Sub Menu_盘点单查询()
        Dim wind As New frmyw_pdd_find()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_盘点单管理()
        Dim wind As New frmyw_pdd_admin()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_转仓单查询()
        Dim wind As New frmyw_zcd_find()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_转仓单管理()
        Dim wind As New frmyw_zcd_admin()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub


    Public Sub Menu_报损单查询()
        Dim wind As New frmyw_bsd_find()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_报损单管理()
        Dim wind As New frmyw_bsd_admin()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub

    Public Sub Menu_报废单查询()
        Dim wind As New frmyw_bfd_find()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_报废单管理()
        Dim wind As New frmyw_bfd_admin()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub

    ''' <summary>
    ''' Guard-only opener for the price-adjustment query.
    ''' </summary>
    Public Sub Menu_存货调价单查询()
        Dim wind As New frmyw_chtjd_find()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_存货调价单管理()
        Dim wind As New frmyw_chtjd_admin()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub

#Region "加工管理"

    ''' <summary>
    ''' Guard-only opener. The entry window for this kind is reached through Menu_外加工出库.
    ''' </summary>
    Public Sub Menu_外加工出库单查询()
        Dim wind As New frmyw_wjgckd_find()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_外加工出库单管理()
        Dim wind As New frmyw_wjgckd_admin()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
 
    Public Sub Menu_外加工入库单查询()
        Dim wind As New frmyw_wjgrkd_find()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_外加工入库单管理()
        Dim wind As New frmyw_wjgrkd_admin()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
#End Region


    ''' <summary>
    ''' Guard-only opener for the expense query.
    ''' </summary>
    Public Sub Menu_费用支出查询()
        Dim wind As New frmyw_fyzc_find()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_费用支出管理()
        Dim wind As New frmyw_fyzc_admin()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    ''' <summary>
    ''' Guard-only opener. The form is constructed without parentheses, which VB treats the same as
    ''' an empty argument list.
    ''' </summary>
    Public Sub Menu_收款单查询()
        Dim wind As New frmyw_skd_find
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_付款单查询()
        Dim wind As New frmyw_fkd_find
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    ''' <summary>
    ''' Guard-only modeless report opener.
    ''' </summary>
    Public Sub Menu_库存查询()
        Dim wind As New frmreport_spkc
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub

#Region "工资查询"
    Public Sub Menu_查询计件工资()
        Dim wind As New frmyw_yg_jjgzd_find
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        ' The result of Set_Window_Work_State is not checked here, so the window is shown whatever
        ' it returns.
        wind.Set_Window_Work_State("")
        wind.Show()
    End Sub
    ''' <summary>
    ''' Unlike Menu_查询计件工资, this opener makes no Set_Window_Work_State call before showing.
    ''' </summary>
    Public Sub Menu_查询工资单()
        Dim wind As New frmyw_yg_gzd_find
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
#End Region

    
#Region "产品清单查询"
    ''' <summary>
    ''' Report windows in this region all use the guard-only modeless shape.
    ''' </summary>
    Public Sub Menu_产品被组装使用情况()
        Dim wind As New frmreport_cp_by_zz()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_产品组装成本查询()
        Dim wind As New frmreport_cp_zzcb()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()

    End Sub
    Public Sub Menu_产品组装清单查询()
        Dim wind As New frmreport_cp_zzqd_find()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_产品需求量变动表()
        Dim wind As New frmreport_cpxqlbdb()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    ''' <summary>
    ''' Guard-only opener. Borrow entries themselves go through Menu_借入_借入还回_借出_借出还回.
    ''' </summary>
    Public Sub Menu_借取单查询()

        Dim wind As New frmyw_jq_find
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_借取单管理()

        Dim wind As New frmyw_jq_admin
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_库存报警()
        Dim wind As New frmreport_kcbj
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    ''' <summary>
    ''' These report forms are named through the Window_Report namespace, while most other forms in
    ''' this module are named without a qualifier.
    ''' </summary>
    Public Sub Menu_商品库存汇总表()
        Dim wind As New Window_Report.frmreport_cpkchzb
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub

    Public Sub Menu_商品库存明细表()
        Dim wind As New Window_Report.frmreport_spkcmxb
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()

    End Sub
    Public Sub Menu_库存日变动表()
        Dim wind As New Window_Report.frmreport_cprbdb
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()

    End Sub
    Public Sub Menu_产品借取数统计表()
        Dim wind As New Window_Report.frmreport_cpjqstjb
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()

    End Sub
    Public Sub Menu_商品采购汇总表()
        Dim wind As New Window_Report.frmreport_spcghzb
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()

    End Sub
    Public Sub Menu_商品采购明细表()
        Dim wind As New Window_Report.frmreport_spcgmxb
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()

    End Sub
    Public Sub Menu_供应商供货汇总表()
        Dim wind As New Window_Report.frmreport_gysghhzb
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()

    End Sub
    Public Sub Menu_供应商供货明细表()
        Dim wind As New Window_Report.frmreport_gysghmxb
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()

    End Sub
    Public Sub Menu_商品销售汇总表()
        Dim wind As New Window_Report.frmreport_spxshzb
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()

    End Sub
    Public Sub Menu_商品销售明细表()
        Dim wind As New Window_Report.frmreport_spxsmxb
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()

    End Sub
    Public Sub Menu_客户销售汇总表()
        Dim wind As New Window_Report.frmreport_khxshzb
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()

    End Sub
    Public Sub Menu_客户销售明细表()
        Dim wind As New Window_Report.frmreport_khxsmxb
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()

    End Sub
#Region "委托外加工"
    ''' <summary>
    ''' Guard-only opener for the outside-processing query window.
    ''' </summary>
    Public Sub Menu_委托外加工单查询()
        Dim wind As New frmyw_wtwjgd_find
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_委托外加工单管理()
        Dim wind As New frmyw_wtwjgd_admin
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
#End Region
#Region "加工管理"
    ''' <summary>
    ''' Guard-only modeless report opener.
    ''' </summary>
    Public Sub Menu_外加工产品统计表()
        Dim wind As New frmreport_wjgcptjb
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()

    End Sub
    Public Sub Menu_外加工产品明细表()
        Dim wind As New frmreport_wjgcpmxb
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
#End Region
#End Region

    ''' <summary>
    ''' Guard-only modeless report opener.
    ''' </summary>
    Public Sub Menu_生产任务单分析报表()
        Dim wind As New frmreport_scrwd_zb
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()

    End Sub

    Public Sub Menu_生产任务单分析明细表()
        Dim wind As New frmreport_scrwd_mx
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub

    ''' <summary>
    ''' Guard-only opener for the other-income query.
    ''' </summary>
    Public Sub Menu_其它收入查询()
        Dim wind As New frmyw_qtsr_find
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()

    End Sub
    Public Sub Menu_其它收入管理()
        Dim wind As New frmyw_qtsr_admin
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    ''' <summary>
    ''' Guard-only modeless report opener.
    ''' </summary>
    Public Sub Menu_客户应收帐簿()
        Dim wind As New frmreport_khyszb
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_客户往来明细帐()
        Dim wind As New frmreport_khysmx
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_供应商应付帐簿()
        Dim wind As New frmreport_gysyfzb
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_供应商往来明细帐()
        Dim wind As New frmreport_gysyfmx
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub


    ''' <summary>
    ''' Opens modelessly with no frmenter check, while the price-deletion and rebuild actions
    ''' require 系统设置 first.
    ''' </summary>
    Public Sub Menu_系统设置()
        Dim wind As New frmset
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()

    End Sub
    ''' <summary>
    ''' Modal opening. The caller waits until the print settings window closes.
    ''' </summary>
    Public Sub Menu_打印设置()
        Dim wind As New frmset_prn
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.ShowDialog()
    End Sub

    ''' <summary>
    ''' Built with True and shown modally after the disposed guard.
    ''' </summary>
    Public Sub Menu_结帐()
        Dim wind As New frmjz(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.ShowDialog()
    End Sub


    ''' <summary>
    ''' Shown modelessly, so the caller continues while the import window is open.
    ''' </summary>
    Public Sub Menu_导入旧版软件里的数据()
        Dim wind As New FrmSet_In_old_mdb()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()

    End Sub
    ''' <summary>
    ''' No disposed guard. The window is shown modally right after construction.
    ''' </summary>
    Public Sub Menu_检查更新()
        Dim wind As New FrmSet_SoftUpdate
        wind.ShowDialog()
    End Sub

#Region "系统设置工具-聊天室"
    Public Sub Menu_聊天室()
        ' The chat window is kept to a single instance. An open Frmtalk is brought to the front
        ' and focused instead of creating another. DirectCast throws if the returned object is not
        ' a Frmtalk.
        Dim wind As Object = MyProg.Mdl_公共子程序.Check_WinForm_Open("Frmtalk")
        ' Exit Sub stops here once the existing window is brought forward, so no second Frmtalk is
        ' built.
        If Not IsNothing(wind) Then
            DirectCast(wind, Frmtalk).TopLevel = True
            DirectCast(wind, Frmtalk).Focus()
            Exit Sub
        End If
        '如果没有窗口
        Dim frm As New Frmtalk()

        ' Reached only when no open Frmtalk was found.
        If frm Is Nothing OrElse frm.IsDisposed = True Then Exit Sub
        frm.Show()
        ' TopLevel is set after Show, on the window that was just displayed.
        frm.TopLevel = True
    End Sub

#End Region

    Public Sub Menu_设置生产工序所需的产品清单()
        Dim frm选择的工序 As New frmselect_lb
        ' Set_Window_Work_State runs before ShowDialog, so the selection dialog is set up with
        ' 生产工序 before the user sees it.
        frm选择的工序.Set_Window_Work_State("生产工序")
        ' The disposed check comes after Set_Window_Work_State, so it also catches a form that was
        ' disposed during that call.
        If frm选择的工序 Is Nothing OrElse frm选择的工序.IsDisposed = True Then Exit Sub
        If frm选择的工序.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        ' The chosen category is read from cmblb.Text only after the dialog closed with OK.
        ' Load_zzqd_From_Cpbh runs before ShowDialog, so the modal window opens with the list
        ' already loaded.
        Dim frm产品清单 As New Window_Data.frmcpqd_table("生产工序", frm选择的工序.cmblb.Text)
        frm产品清单.Load_zzqd_From_Cpbh()
        frm产品清单.ShowDialog()


    End Sub
#Region "制造流程 "
    ''' <summary>
    ''' Guard-only opener for the production-flow query.
    ''' </summary>
    Public Sub Menu_产品生产流程_查询()
        Dim wind As New frmyw_sclcb_find()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
  

    Public Sub Menu_产品生产流程管理()
        Dim wind As New frmyw_sclcb_admin()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub

    ''' <summary>
    ''' Built with True but shown without a state gate, unlike most entry windows above.
    ''' </summary>
    Public Sub Menu_产品生产流程_新增()
        Dim wind As New frmyw_sclcb(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub

    ''' <summary>
    ''' Guard-only opener, with no constructor arguments.
    ''' </summary>
    Public Sub Menu_产品生产流程表_生产计划表()
        Dim wind As New frmyw_scjhb
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_产品生产流程表_进度管理(ByVal djbh As String)
        Dim wind As New frmyw_sclcb_jd()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
        ' The window is shown before the record is loaded. An empty djbh leaves it without a
        ' loaded record.
        If djbh <> "" Then wind.Load_dj(djbh)
    End Sub
#End Region
    Public Sub Menu_其它出库()
        ' frmyw_qtcrk handles both other-issue and other-receipt. The same literal 其它出库 is passed
        ' to the find and admin windows below for this kind, and 其它入库 for the other.
        Dim wind As New Window_Data.frmyw_qtcrk("其它出库", True)
        ' Guard-only, with no Set_Window_Work_State. The kind string alone tells the shared form
        ' which mode to use.
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    ''' <summary>
    ''' Built with True and shown with only the disposed guard.
    ''' </summary>
    Public Sub Menu_产品形态转换()
        Dim wind As New frmyw_xtzhd(True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_产品形态转换单查询()
        Dim wind As New frmyw_xtzhd_find
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_产品形态转换单管理()
        Dim wind As New frmyw_xtzhd_admin
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    ''' <summary>
    ''' Counterpart of Menu_其它出库, with 其它入库 as the kind string.
    ''' </summary>
    Public Sub Menu_其它入库()
        Dim wind As New Window_Data.frmyw_qtcrk("其它入库", True)
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    ''' <summary>
    ''' The query window receives the same kind literal as the entry window, so each mode has its
    ''' own query.
    ''' </summary>
    Public Sub Menu_其它出库_查询()
        Dim wind As New Window_Data.frmyw_qtcrk_find("其它出库")
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    ''' <summary>
    ''' The management window also receives the kind literal 其它出库.
    ''' </summary>
    Public Sub Menu_其它出库管理()
        Dim wind As New Window_Data.frmyw_qtcrk_admin("其它出库")
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_其它入库_查询()
        Dim wind As New Window_Data.frmyw_qtcrk_find("其它入库")
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_其它入库管理()
        Dim wind As New Window_Data.frmyw_qtcrk_admin("其它入库")
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub

#Region "工序物料信息"
    ''' <summary>
    ''' Guard-only opener, named through Window_Data.
    ''' </summary>
    Public Sub Menu_工序物料管理()
        Dim wind As New Window_Data.frmreport_gxwl_find
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub

    Public Sub Menu_工序物流进出汇总()
        Dim wind As New Window_Data.frmreport_gxwl_hzb
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_工序物流进出明细()
        Dim wind As New Window_Data.frmreport_gxwl_mxb
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    ''' <summary>
    ''' Guard-only opener. As elsewhere, a new instance is created on every call.
    ''' </summary>
    Public Sub Menu_工序物料流转()
        Dim wind As New Window_Data.frmyw_gxwl_lz
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_工序物料数量增加()
        Dim wind As New Window_Data.frmyw_gxwl_add
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
    Public Sub Menu_工序物料损耗()
        Dim wind As New Window_Data.frmyw_gxwl_sh
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub

    Public Sub Menu_工序物料形态转换()
        Dim wind As New Window_Data.frmyw_gxwl_xtzh
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub
#End Region

#Region "提醒功能"
    ''' <summary>
    ''' Any exception, whether from converting the found form to frmreport_dsh or from TX_dsh
    ''' itself, is caught and shown as a message instead of being passed up.
    ''' </summary>
    Public Sub Disp_tx_dsh(ByVal check_set_flag As Boolean)
        Try
            ' OpenForms returns Nothing when no open form has this name. So TX_dsh runs only when
            ' the reminder window is not already open, and a second copy is never requested from
            ' here.
            Dim frm当前 As frmreport_dsh = My.Application.OpenForms("frmreport_dsh")
            If frm当前 Is Nothing Then
                frm当前 = Nothing
                ' check_set_flag is passed to TX_dsh unchanged.
                MyProg.Mdl_公共子程序.TX_dsh(check_set_flag)
            End If

        Catch ex As Exception
            ' The failure text appears on the line under the fixed prefix.
            MessageBox.Show("提示待审窗口失败!" & vbCrLf & ex.Message)
        End Try
       
    End Sub
    ''' <summary>
    ''' Same rule as Disp_tx_dsh, but looks up frmreport_TX_jhrq_ywdj.
    ''' </summary>
    Public Sub Disp_tx_jhrq_ywdj(ByVal check_set_flag As Boolean)
        Try
            ' Same rule as the pending-approval reminder: TX_jhrq_ywdj runs only when
            ' frmreport_TX_jhrq_ywdj is not open, and check_set_flag is passed through unchanged.
            Dim frm当前 As frmreport_TX_jhrq_ywdj = My.Application.OpenForms("frmreport_TX_jhrq_ywdj")
            If frm当前 Is Nothing Then
                frm当前 = Nothing
                MyProg.Mdl_公共子程序.TX_jhrq_ywdj(check_set_flag)
            End If

        Catch ex As Exception
            MessageBox.Show("提示交货日期窗口失败!" & vbCrLf & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Third reminder with the same shape: frmreport_TX_jhrq_cp is looked up by name, and
    ''' TX_jhrq_cp runs only when no such form is open.
    ''' </summary>
    Public Sub Disp_tx_jhrq_cp(ByVal check_set_flag As Boolean)
        Try
            Dim frm当前 As frmreport_TX_jhrq_cp = My.Application.OpenForms("frmreport_TX_jhrq_cp")
            If frm当前 Is Nothing Then
                frm当前 = Nothing
                MyProg.Mdl_公共子程序.TX_jhrq_cp(check_set_flag)
            End If

        Catch ex As Exception
            MessageBox.Show("提示到货日期窗口失败!" & vbCrLf & ex.Message)
        End Try

    End Sub
#End Region

#Region "员工业务操作记录查询"
    ''' <summary>
    ''' VB identifiers are not case-sensitive, so Window_report here names the same namespace as
    ''' Window_Report above.
    ''' </summary>
    Public Sub Menu_员工操作业务查询()
        Dim wind As New Window_report.frmreport_yg_work_rec()
        If wind Is Nothing OrElse wind.IsDisposed = True Then Exit Sub
        wind.Show()
    End Sub


#End Region
End Module
End Namespace
