' Routes the main form's menu items, buttons and link labels to the windows that handle each kind
' of business document, most of them by a single call into the main-window menu module. The many
' status links share one handler. It reads the clicked link's name, takes the action from the
' name's suffix and the document type from Llb_Ywdj_Name, then either shows a list of documents in
' that state or opens the document's management window. A reload link uses the name of the last
' left-side panel clicked, held in Btn_left_Click_Name, to refresh that panel's data. A few items
' open small dialog forms directly or edit lookup lists through shared helper routines.
Partial Public Class Frmmain
    Inherits System.Windows.Forms.Form

    '记录左边点击的名字

    Private Sub btnnsclc3_Click(sender As Object, e As EventArgs) Handles btnnsclc3.Click
        ' Calls the same routine as the 产品生产流程表 menu item, so the button and the menu open the
        ' same window.
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_产品生产流程管理()
    End Sub

    Private Sub llbre_load_Click(sender As Object, e As EventArgs) Handles llbre_load.Click
        ' Nothing is reloaded until a left-side panel has been clicked and its name recorded; an
        ' empty name means no panel has been chosen yet.
        If Me.Btn_left_Click_Name <> "" Then
            Dim cntrl_s As String = Me.Btn_left_Click_Name.ToLower
            ' Both sides are lowercased, so the match ignores the case in which the panel name was
            ' stored. Only the purchasing, warehouse, production and sales panels have a loader.
            ' The other panels are still listed, so a match on them ends the Select with no
            ' action, and an unknown name also falls through with no action.
            Select Case cntrl_s
                Case Me.UcLeft_base.Name.ToLower

                Case Me.UcLeft_cgyw.Name.ToLower
                    Me.load_cg()
                Case Me.UcLeft_ckkc.Name.ToLower
                    Me.load_ck()
                Case Me.UcLeft_cwjs.Name.ToLower

                Case Me.UcLeft_scgl.Name.ToLower
                    Me.load_sc()

                Case Me.UcLeft_xsyw.Name.ToLower
                    Me.load_xs()

                Case Me.UcLeft_xtgj.Name.ToLower

                Case Me.UcLeft_ygjj.Name.ToLower

                Case Me.UcLeft_Exit.Name.ToLower

            End Select
        End If
    End Sub

    Private Sub 生产任务管理ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 生产任务管理ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_生产任务单管理()
    End Sub

    Private Sub 产品生产流程表ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 产品生产流程表ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_产品生产流程管理()
    End Sub

    Private Sub 借取ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 借取ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_借取单管理()
    End Sub

    Private Sub llbcgxj_dsh_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llbcgxj_dsh.LinkClicked, llbcgxj_wwc.LinkClicked, llbcght_dsh.LinkClicked, llbcght_wwc.LinkClicked, llbcght_sendmessage.LinkClicked, llbcgxj_sendmessage.LinkClicked, llbcgdd_sendmessage.LinkClicked, llbcgdd_dsh.LinkClicked, llbcgdd_wwc.LinkClicked, llbxsdd_sendmessage.LinkClicked, llbxsdd_dsh.LinkClicked, llbxsdd_wwc.LinkClicked, llbxsht_sendmessage.LinkClicked, llbxsht_dsh.LinkClicked, llbxsht_wwc.LinkClicked, llbxsbj_sendmessage.LinkClicked, llbxsbj_dsh.LinkClicked, llbxsbj_wwc.LinkClicked, llbcgrk_sendmessage.LinkClicked, llbcgrk_dsh.LinkClicked, llbcgrk_wwc.LinkClicked, llbwjgck_sendmessage.LinkClicked, llbwjgck_dsh.LinkClicked, llbwjgck_wwc.LinkClicked, llbllck_sendmessage.LinkClicked, llbllck_dsh.LinkClicked, llbllck_wwc.LinkClicked, llbxsck_sendmessage.LinkClicked, llbxsck_dsh.LinkClicked, llbxsck_wwc.LinkClicked, llbwjgrk_sendmessage.LinkClicked, llbwjgrk_dsh.LinkClicked, llbwjgrk_wwc.LinkClicked, llbscrk_sendmessage.LinkClicked, llbscrk_dsh.LinkClicked, llbscrk_wwc.LinkClicked, llbqtck_sendmessage.LinkClicked, llbqtck_dsh.LinkClicked, llbqtck_wwc.LinkClicked, llbqtrk_sendmessage.LinkClicked, llbqtrk_dsh.LinkClicked, llbqtrk_wwc.LinkClicked, llbxtzh_sendmessage.LinkClicked, llbxtzh_dsh.LinkClicked, llbxtzh_wwc.LinkClicked, llbjq_sendmessage.LinkClicked, llbjq_dsh.LinkClicked, llbjq_wwc.LinkClicked, llbchtj_sendmessage.LinkClicked, llbchtj_dsh.LinkClicked, llbchtj_wwc.LinkClicked, llbkczc_sendmessage.LinkClicked, llbkczc_dsh.LinkClicked, llbkczc_wwc.LinkClicked, llbkcbf_sendmessage.LinkClicked, llbkcbf_dsh.LinkClicked, llbkcbf_wwc.LinkClicked, llbkcbs_sendmessage.LinkClicked, llbkcbs_dsh.LinkClicked, llbkcbs_wwc.LinkClicked, llbkcpd_sendmessage.LinkClicked, llbkcpd_dsh.LinkClicked, llbkcpd_wwc.LinkClicked, llbscrk2_sendmessage3.LinkClicked, llbscrk2_dsh3.LinkClicked, llbscrk2_wwc3.LinkClicked, llbllck2_sendmessage3.LinkClicked, llbllck2_dsh3.LinkClicked, llbllck2_wwc3.LinkClicked, llbscrk_sendmessage3.LinkClicked, llbscrk_dsh3.LinkClicked, llbscrk_wwc3.LinkClicked, llbllck_sendmessage3.LinkClicked, llbllck_dsh3.LinkClicked, llbllck_wwc3.LinkClicked, llbscrwd_sendmessage3.LinkClicked, llbscrwd_dsh3.LinkClicked, llbscrwd_wwc3.LinkClicked, llbsclc_sendmessage3.LinkClicked, llbsclc_dsh3.LinkClicked, llbsclc_wwc3.LinkClicked, llbxsck_sendmessage4.LinkClicked, llbxsck_dsh4.LinkClicked, llbxsck_wwc4.LinkClicked, llbcgrk_sendmessage2.LinkClicked, llbcgrk_dsh2.LinkClicked, llbcgrk_wwc2.LinkClicked, llbcgys_sendmessage2.LinkClicked, llbcgys_dsh2.LinkClicked, llbcgys_wwc2.LinkClicked, llbcgdh_sendmessage2.LinkClicked, llbcgdh_dsh2.LinkClicked, llbcgdh_wwc2.LinkClicked
        ' The sender is cast to LinkLabel, so only link labels may be wired to this handler. The
        ' name is lowercased because the keys matched here and in Llb_Ywdj_Name are lowercase; for
        ' example, llbCGXJ_dsh becomes llbcgxj_dsh.
        Dim llb_s As String = DirectCast(sender, LinkLabel).Name.ToLower
        Dim lb_cz_st As String = ""
        ' The three suffix tests run in turn and each later hit overwrites the earlier one, so a
        ' name carrying more than one suffix ends with the last: _sendmessage beats _wwc, which
        ' beats _dsh. Suffixes with a trailing digit, such as _dsh3 or _wwc2, still match, because
        ' IndexOf finds the text anywhere in the name.
        If llb_s.IndexOf("_dsh") >= 0 Then
            lb_cz_st = "llbdshdj"
        End If
        If llb_s.IndexOf("_wwc") >= 0 Then
            lb_cz_st = "llbwwcdj"
        End If
        If llb_s.IndexOf("_sendmessage") >= 0 Then
            lb_cz_st = "sendmessage"
        End If

        ' Example: llbcgxj_dsh gives 采购询价 here and llbdshdj from the suffix tests above.
        Dim ywdj_s As String = Llb_Ywdj_Name(llb_s)
        ' A link whose name yields no document type or no action does nothing. Or evaluates both
        ' tests, which costs only two string comparisons.
        If ywdj_s = "" Or lb_cz_st = "" Then
            Exit Sub
        End If
        ' The two status actions pass both the document type and the action code to the state
        ' module, which shows the matching list. The sendmessage action opens the management
        ' window for the document type instead.
        Select Case lb_cz_st
            Case "llbdshdj", "llbwwcdj"
                Call MyState.Mdl_state.Disp_djnum_window(ywdj_s, lb_cz_st)
            Case Else
                ' Each label here must equal, character for character, a value that Llb_Ywdj_Name
                ' can return; a type with no case, or a misspelt one, opens nothing. 其它收入 and 费用支出
                ' have cases, but none of the links wired to this handler carries qtsr or fyzc in
                ' its name.
                Select Case ywdj_s
                    Case "采购询价"
                        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购询价单管理()
                    Case "采购合同"
                        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购合同管理()
                    Case "采购订单"
                        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购订单管理()
                    Case "采购到货单"
                        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购到货管理()
                    Case "采购验收"
                        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购验收单管理()
                    Case "采购入库单"
                        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购入库单管理()
                    Case "销售报价"
                        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_销售报价管理()
                    Case "销售合同"
                        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_销售合同管理()
                    Case "销售订单"
                        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_销售订单管理()
                    Case "销售出库单"
                        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_销售出库管理()
                    Case "盘点单"
                        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_盘点单管理()
                    Case "报损单"
                        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_报损单管理()
                    Case "报废单"
                        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_报废单管理()
                    Case "调价单"
                        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_存货调价单管理()
                    Case "形态转换单"
                        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_产品形态转换单管理()
                    Case "转仓单"
                        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_转仓单管理()
                    Case "领料出库单"
                        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_领料出库管理()
                    Case "生产入库单"
                        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_生产入库管理()
                    Case "外加工出库单"
                        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_外加工出库单管理()
                    Case "外加工入库单"
                        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_外加工入库单管理()
                    ' Ywdj_jq_ALL is a variable, not a literal. VB accepts it as a Case value and
                    ' compares it at run time, so it matches whatever Llb_Ywdj_Name returns for
                    ' names containing jq.
                    Case Ywdj_jq_ALL
                        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_借取单管理()
                    Case "其它出库"
                        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_其它出库管理()
                    Case "其它入库"
                        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_其它入库管理()
                    Case "生产任务单"
                        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_生产任务单管理()

                    Case "其它收入"
                        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_其它收入管理()
                    Case "费用支出"
                        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_费用支出管理() '费用支出

                    Case "生产流程表"
                        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_产品生产流程管理()

                End Select
        End Select

    End Sub

    ''' <summary>
    ''' The document type a status link names; the same rule serves the click and the counts.
    ''' </summary>
    Private Function Llb_Ywdj_Name(ByVal llb_s As String) As String
        ' Stays empty when no key matches, which the click handler treats as nothing to do.
        Dim ywdj_s As String = ""
        ' Every test runs, with no ElseIf, so when a name holds several keys the last one checked
        ' wins. Keys are lowercase and are found anywhere in the name: llbscrk2_dsh3 and
        ' llbscrk_wwc3 both yield 生产入库单, and llbllck2_sendmessage3 yields 领料出库单.
        If llb_s.IndexOf("cgxj") >= 0 Then
            ywdj_s = "采购询价"
        End If
        If llb_s.IndexOf("cght") >= 0 Then
            ywdj_s = "采购合同"
        End If
        If llb_s.IndexOf("cgdd") >= 0 Then
            ywdj_s = "采购订单"
        End If
        If llb_s.IndexOf("cgdh") >= 0 Then
            ywdj_s = "采购到货单"
        End If
        If llb_s.IndexOf("cgys") >= 0 Then
            ywdj_s = "采购验收"
        End If
        If llb_s.IndexOf("cgrk") >= 0 Then
            ywdj_s = "采购入库单"
        End If

        If llb_s.IndexOf("xsbj") >= 0 Then
            ywdj_s = "销售报价"
        End If
        If llb_s.IndexOf("xsht") >= 0 Then
            ywdj_s = "销售合同"
        End If
        If llb_s.IndexOf("xsdd") >= 0 Then
            ywdj_s = "销售订单"
        End If
        If llb_s.IndexOf("xsck") >= 0 Then
            ywdj_s = "销售出库单"
        End If

        If llb_s.IndexOf("kcpd") >= 0 Then
            ywdj_s = "盘点单"
        End If
        If llb_s.IndexOf("kcbs") >= 0 Then
            ywdj_s = "报损单"
        End If
        If llb_s.IndexOf("kcbf") >= 0 Then
            ywdj_s = "报废单"
        End If
        If llb_s.IndexOf("kczc") >= 0 Then
            ywdj_s = "转仓单"
        End If
        If llb_s.IndexOf("xtzh") >= 0 Then
            ywdj_s = "形态转换单"
        End If

        If llb_s.IndexOf("llck") >= 0 Then
            ywdj_s = "领料出库单"
        End If
        If llb_s.IndexOf("scrk") >= 0 Then
            ywdj_s = "生产入库单"
        End If
        If llb_s.IndexOf("chtj") >= 0 Then
            ywdj_s = "调价单"
        End If
        If llb_s.IndexOf("qtck") >= 0 Then
            ywdj_s = "其它出库"
        End If
        If llb_s.IndexOf("qtrk") >= 0 Then
            ywdj_s = "其它入库"
        End If
        ' jq is only two letters, so any name containing that pair gets this type unless a key
        ' checked further down also matches. New link names should avoid the pair unless they mean
        ' this type.
        If llb_s.IndexOf("jq") >= 0 Then
            ywdj_s = Ywdj_jq_ALL
        End If

        ' These two keys are tested after jq and the other warehouse keys, so they override any of
        ' them in a name that holds both.
        If llb_s.IndexOf("wjgck") >= 0 Then
            ywdj_s = "外加工出库单"
        End If
        If llb_s.IndexOf("wjgrk") >= 0 Then
            ywdj_s = "外加工入库单"
        End If

        ' scrw is found in the llbscrwd links and scrk is not, so those names get only 生产任务单.
        If llb_s.IndexOf("scrw") >= 0 Then
            ywdj_s = "生产任务单"
        End If
        If llb_s.IndexOf("sclc") >= 0 Then
            ywdj_s = "生产流程表"
        End If

        If llb_s.IndexOf("qtsr") >= 0 Then
            ywdj_s = "其它收入"
        End If
        If llb_s.IndexOf("fyzc") >= 0 Then
            ywdj_s = "费用支出"
        End If
        ' Returns the type from the last matching test, or the empty string when no test matched.
        Return ywdj_s
    End Function
    ''' <summary>
    ''' Each 查询 menu item below calls the same routine that the status-link handler calls for the
    ''' matching type's sendmessage action. The two paths stay in step only while they keep calling
    ''' the same routine.
    ''' </summary>
    Private Sub 生产入库单查询ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 生产入库单查询ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_生产入库管理()
    End Sub

    Private Sub 领料出库单查询ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 领料出库单查询ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_领料出库管理()
    End Sub

    Private Sub 盘点单查询ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 盘点单查询ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_盘点单管理()
    End Sub

    Private Sub 报损单查询ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 报损单查询ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_报损单管理()
    End Sub

    Private Sub 报废单查询ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 报废单查询ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_报废单管理()
    End Sub

    Private Sub 转仓单查询ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 转仓单查询ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_转仓单管理()
    End Sub

    Private Sub 存货调价单查询ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 存货调价单查询ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_存货调价单管理()
    End Sub

    Private Sub 产品形态转换单查询ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 产品形态转换单查询ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_产品形态转换单管理()
    End Sub

    Private Sub 借取单查询ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 借取单查询ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_借取单管理()
    End Sub

    Private Sub 其它出库查询ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 其它出库查询ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_其它出库管理()
    End Sub

    Private Sub 其它入库查询ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 其它入库查询ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_其它入库管理()
    End Sub

    Private Sub 采购询价单查询ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 采购询价单查询ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购询价单管理()
    End Sub

    Private Sub 采购合同查询ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 采购合同查询ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购合同管理()
    End Sub

    Private Sub 采购订单查询ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 采购订单查询ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购订单管理()
    End Sub

    Private Sub 采购到货单查询ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 采购到货单查询ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购到货管理()
    End Sub

    Private Sub 采购验收单查询ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 采购验收单查询ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购验收单管理()
    End Sub

    Private Sub 采购入库单查询ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 采购入库单查询ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购入库单管理()
    End Sub

    Private Sub 销售报价查询ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 销售报价查询ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_销售报价管理()
    End Sub

    Private Sub 销售合同查询ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 销售合同查询ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_销售合同管理()
    End Sub

    Private Sub 销售订单查询ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 销售订单查询ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_销售订单管理()
    End Sub

    Private Sub 销售出库单查询ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 销售出库单查询ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_销售出库管理()
    End Sub

    ''' <summary>
    ''' 委托外加工单 has no status link and no Llb_Ywdj_Name key, so this menu item is its only route in
    ''' this file.
    ''' </summary>
    Private Sub 委托外加工单查询ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 委托外加工单查询ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_委托外加工单管理()
    End Sub

    Private Sub 外加工入库单查询ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 外加工入库单查询ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_外加工入库单管理()
    End Sub

    Private Sub 外加工出库单查询ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 外加工出库单查询ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_外加工出库单管理()
    End Sub

    Private Sub 其它收入查询ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 其它收入查询ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_其它收入管理()
    End Sub

    Private Sub 费用支出查询ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 费用支出查询ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_费用支出管理()
    End Sub

    Private Sub 客户片区ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 客户片区ToolStripMenuItem.Click
        ' Uses Set_Lb rather than Set_info, the helper the other lookup items call, and passes the
        ' list name as a string key.
        MyProg.Mdl_公共子程序.Set_Lb("片区")
    End Sub

    Private Sub 物流公司ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 物流公司ToolStripMenuItem.Click
        ' Set_info takes the lookup list name as a string; the 质检类别, 销售业务类型 and 采购业务类型 items reuse
        ' it the same way.
        MyProg.Mdl_公共子程序.Set_info("物流公司")
    End Sub

    ''' <summary>
    ''' Handles both the button btnkhjs7 and the menu item, so both open the window from Menu_收款.
    ''' </summary>
    Private Sub 收款ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles btnkhjs7.Click, 收款ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_收款()
    End Sub

    ''' <summary>
    ''' Handles both the button btngysjs7 and the menu item, so both reach Menu_付款.
    ''' </summary>
    Private Sub 付款ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles btngysjs7.Click, 付款ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_付款()
    End Sub

    Private Sub 生产到货ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 生产到货ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_生产到货管理()
    End Sub

    Private Sub 生产验收ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 生产验收ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_生产验收管理()
    End Sub

    Private Sub 外加工到货ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 外加工到货ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_外加工到货管理()
    End Sub

    Private Sub 外加工验收ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 外加工验收ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_外加工验收管理()
    End Sub


    Private Sub 发票类型ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 发票类型ToolStripMenuItem.Click

        ' A newly constructed form is neither Nothing nor disposed, so the Else branch runs.
        ' ShowDialog blocks until the dialog closes, and the form is disposed right after, because
        ' WinForms does not dispose a form shown with ShowDialog when it closes.
        Dim frm As New frmfplx
        If frm Is Nothing OrElse frm.IsDisposed Then
        Else
            frm.ShowDialog()
            frm.Dispose()
        End If
    End Sub

    Private Sub 质检类别ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 质检类别ToolStripMenuItem.Click
        MyProg.Mdl_公共子程序.Set_info("质检类别")
    End Sub

    ''' <summary>
    ''' Handles both the menu item and the lkbgsszmxb link; the two report handlers below do the
    ''' same with their own links.
    ''' </summary>
    Private Sub 公司收支明细表ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 公司收支明细表ToolStripMenuItem.Click, lkbgsszmxb.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_公司收支明细表()
    End Sub

    Private Sub 现金银行收支表ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 现金银行收支表ToolStripMenuItem.Click, lkbxjyhszb.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_现金银行收支表()
    End Sub

    Private Sub 现金银行收支明细ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 现金银行收支明细ToolStripMenuItem.Click, lkbxjyhszmx.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_现金银行收支明细()
    End Sub

    Private Sub 设置商家编号ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 设置商家编号ToolStripMenuItem.Click
        ' Same pattern as the 发票类型 item: shown modally, then disposed once ShowDialog returns.
        Dim frm As New frmsoftid
        If frm Is Nothing OrElse frm.IsDisposed Then
        Else
            frm.ShowDialog()
            frm.Dispose()
        End If
    End Sub

    Private Sub 微信小程序传入的单据ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 微信小程序传入的单据ToolStripMenuItem.Click
        ' Shown with Show, not ShowDialog, so the main form stays usable and this handler returns
        ' at once. WinForms disposes a modeless form when it is closed, so there is no Dispose
        ' call here.
        Dim frm As New frmreport_wxxcx
        If frm Is Nothing OrElse frm.IsDisposed Then
        Else
            frm.Show()
        End If
    End Sub

    Private Sub 微信小程序说明ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 微信小程序说明ToolStripMenuItem.Click
        ' Modal like the other dialogs, but without the Nothing check; Dispose runs after the
        ' dialog returns.
        Dim frm As New frmxcx_qrcode
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Reads the list of files copied to the clipboard and shows how many there are. It then shows
    ''' the path of each listed file that exists and has a .bmp, .jpg, .png or .gif extension.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs)
        Dim mdl As Integer
        ' FiliNames starts as Nothing and FiliIndc at -1, so the array always holds FiliIndc + 1
        ' names. When no image is found, the display loop runs from 0 to -1 and shows nothing.
        Dim FiliNames() As String = Nothing
        Dim FiliIndc As Integer = -1

        ' With no data object on the clipboard, the method does nothing.
        If IsNothing(System.Windows.Forms.Clipboard.GetDataObject) Then

        Else

            ' Count is 0 when the clipboard holds data that is not a file list, so the loop is
            ' skipped.
            mdl = System.Windows.Forms.Clipboard.GetFileDropList.Count
            MsgBox(mdl)
            For i As Integer = 0 To mdl - 1
                ' The drop list is read from the clipboard again on each pass rather than held
                ' once.
                Dim isImg As String = System.Windows.Forms.Clipboard.GetFileDropList.Item(i).ToString
                Dim extName As String
                ' Paths that do not exist are skipped, and File.Exists also returns False for a
                ' directory.
                If System.IO.File.Exists(isImg) Then
                    extName = System.IO.Path.GetExtension(isImg)
                    ' Both sides are uppercased, so the case of the extension does not matter.
                    ' Example: for a.jpg, b.txt and c.PNG, FiliIndc moves from -1 to 0 to 1 and
                    ' stores a.jpg and c.PNG, while b.txt is ignored. A file with no extension
                    ' gives an empty string and matches no case.
                    Select Case extName.ToUpper
                        Case ".bmp".ToUpper, ".jpg".ToUpper, ".png".ToUpper, ".gif".ToUpper
                            FiliIndc = FiliIndc + 1
                            ' ReDim Preserve grows the array by one slot each time and keeps the
                            ' names already stored.
                            ReDim Preserve FiliNames(FiliIndc)
                            FiliNames(FiliIndc) = isImg
                    End Select
                End If
            Next
            For i As Integer = 0 To FiliIndc
                MsgBox(FiliNames(i))
            Next

        End If

    End Sub

    Private Sub 交货日期提醒ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 交货日期提醒ToolStripMenuItem.Click
        ' This item covers whole documents; the next covers products within documents. Both pass
        ' False to their routine in the menu module.
        Call MainWindow_Menu.Mdl_MainWindow_Menu.Disp_tx_jhrq_ywdj(False)
    End Sub

    Private Sub 单据中产品的到货日期提醒ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 单据中产品的到货日期提醒ToolStripMenuItem.Click
        Call MainWindow_Menu.Mdl_MainWindow_Menu.Disp_tx_jhrq_cp(False)
    End Sub

    Private Sub lbhttp_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lbhttp.LinkClicked
        Call Process.Start("http://" & MyVal.Mdl_全局常量.OCEAN_http_url)
    End Sub

    Private Sub 销售业务类型ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 销售业务类型ToolStripMenuItem.Click
        Call MyProg.Mdl_公共子程序.Set_info("销售业务类型")
    End Sub

    Private Sub 采购业务类型ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 采购业务类型ToolStripMenuItem.Click
        Call MyProg.Mdl_公共子程序.Set_info("采购业务类型")
    End Sub

    Private Sub lkbzzcb1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkbzzcb1.LinkClicked

    End Sub
End Class
