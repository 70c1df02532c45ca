Imports lanrinia.MyProg
Imports lanrinia.MyVal

Partial Public Class Frmmain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The start: the system file and its settings, the firm's database, the operator's login, the
    ''' lists, then the first panel and the timers.
    ''' </summary>
    Private Sub Frmmain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call Mdl_公共子程序.Check_SoftUpdate_Flag()
        ' VB's End statement stops the process on the spot, so a failed open skips all later
        ' startup steps and no form events run. The system database is opened before read_gsxx,
        ' and the main database only after read_gsxx has run.
        If DbSys_open() = False Then End
        Call Mdl_读系统表.read_gsxx()
        ' The main database is opened only after the system database is open and read_gsxx has
        ' run. A failure here ends the program the same way as above, before any login.
        If DbMain_open() = False Then End
        Call Mdl_读系统表.Read_sysinfo()
        ' The two update routines run only when the flag check returns True. They run after both
        ' databases are open and before the login dialog, main first and then system.
        If Mdl_公共子程序.Check_DbUpdate_Flag() = True Then
            Call Mdl_软件更新.DbUpdate_Main()
            Call Mdl_软件更新.DbUpdate_Sys()
        End If

        ' Any result other than OK, such as cancel or closing the dialog with its box, ends the
        ' program. In that case no operator label, settings read or timers are set up.
        Dim dlg As frmenter = New frmenter("进入系统")
        If dlg.ShowDialog <> DialogResult.OK Then End
        ' The dialog is still readable after ShowDialog returns, because a modal form is hidden on
        ' close, not disposed. The label joins the two values with " | ", e.g. GetGh "A01" and
        ' GetXm "X" give "A01 | X".
        Lbcurgh.Text = dlg.Cmbgh.GetGh & " | " & dlg.Cmbgh.GetXm
        ' This runs only after a successful login, so it follows the database update step and the
        ' operator choice.
        Call SysVal_read("")

        ' The label's designer text serves as the format string: {0} takes the major and {1} the
        ' minor version. For example "V{0}.{1}" with version 3.2 becomes "V3.2". After this the
        ' placeholders are gone, so formatting can only be done once.
        lbver.Text = String.Format(lbver.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
        ' The status-bar copy is taken after formatting, so both labels show the same finished
        ' text.
        ToolStripLBver.Text = lbver.Text
        Me.Text = LOC_Str_gsmc
        ' The flag is set just before the first panel is opened, so anything run from that first
        ' Left_Btn_Click already sees it as True.
        First_Run_Flag = True
        ' The click handler is called directly with UcLeft_base as sender and Nothing for the
        ' event args. Left_Btn_Click reads only the sender. This call also stores
        ' Btn_left_Click_Pan_Name, which Timer_dsh_Tick needs before it can refresh counts.
        Left_Btn_Click(UcLeft_base, Nothing)

        ' The setting is in minutes and Interval is in milliseconds, so 5 gives 5 × 60 × 1000 =
        ' 300000. A value of zero or below leaves Timer_dsh off, and the reminders then refresh
        ' only on demand.
        If LOC_Int_TX_Dsh_auto_refert_minute > 0 Then
            Timer_dsh.Interval = LOC_Int_TX_Dsh_auto_refert_minute * 60 * 1000
            Timer_dsh.Enabled = True
        End If
        ' The update timer is started unconditionally, once per start. Its tick handler switches
        ' it off again, so the version check happens only once.
        TimerSoft_update.Enabled = True
        ' The reminder routines get True at startup, as Timer_dsh_Tick does, while the menu
        ' handler for the same reminder passes False. The startup path and the menu path call the
        ' routine differently.
        Call MainWindow_Menu.Mdl_MainWindow_Menu.Disp_tx_dsh(True)
        Call MainWindow_Menu.Mdl_MainWindow_Menu.Disp_tx_jhrq_ywdj(True)
        Call MainWindow_Menu.Mdl_MainWindow_Menu.Disp_tx_jhrq_cp(True)
        ' The stock check routine runs last, after the form, the first panel and the reminders are
        ' all in place.
        Call Mdl_公共子程序.TX_Kcbj()
    End Sub

    ''' <summary>
    ''' A left-hand button shows its panel of buttons and links and hides the others; the panel's
    ''' document counts are read anew.
    ''' </summary>
    Private Sub Left_Btn_Click(sender As Object, e As EventArgs) Handles UcLeft_base.Click, UcLeft_cgyw.Click, UcLeft_ckkc.Click, UcLeft_cwjs.Click, UcLeft_scgl.Click, UcLeft_xsyw.Click, UcLeft_xtgj.Click, UcLeft_ygjj.Click
        ' Two parallel arrays pair each left button with its panel by position. Adding a button
        ' means adding it at the same index in both arrays and in the Handles clause. A sender
        ' missing from the list makes IndexOf return -1, and pans(-1) throws.
        Dim btn As Control = CType(sender, Control)
        Dim pans() As Panel = {Panbtn_base, Panbtn_cgyw, Panbtn_ckkc, Panbtn_cwjs, Panbtn_scgl, Panbtn_xsyw, Panbtn_xtgj, Panbtn_ygjj}
        Dim pan As Panel = pans(Array.IndexOf(New Control() {UcLeft_base, UcLeft_cgyw, UcLeft_ckkc, UcLeft_cwjs, UcLeft_scgl, UcLeft_xsyw, UcLeft_xtgj, UcLeft_ygjj}, btn))
        ' Only direct children of Pan_Left that are Uc_Btn_Mid lose their background. The clicked
        ' button then gets the selected image, so exactly one of them shows as chosen.
        For Each c As Control In Pan_Left.Controls
            If TypeOf c Is Uc_Btn_Mid Then c.BackgroundImage = Nothing
        Next
        btn.BackgroundImage = My.Resources.左边功能按钮_选中
        ' Exactly one panel of the eight stays visible: the one paired with the clicked button.
        For Each p As Panel In pans
            p.Visible = (p Is pan)
        Next
        ' Docking to Fill and bringing the panel to the front make it cover the whole free area
        ' above any sibling controls.
        pan.Dock = DockStyle.Fill
        pan.BringToFront()
        ' Both names are kept for Timer_dsh_Tick, which finds the current panel again by its name.
        Btn_left_Click_Name = btn.Name
        Btn_left_Click_Pan_Name = pan.Name
        ' The counts are read again on every click, so switching panels always shows fresh
        ' numbers.
        Load_Djnum(pan)
    End Sub

    ''' <summary>
    ''' Each of these four helpers refreshes the counts of one fixed panel. They do not change which
    ''' panel is visible or the stored names.
    ''' </summary>
    Private Sub load_cg()
        Load_Djnum(Panbtn_cgyw)
    End Sub
    Private Sub load_ck()
        Load_Djnum(Panbtn_ckkc)
    End Sub
    Private Sub load_sc()
        Load_Djnum(Panbtn_scgl)
    End Sub
    Private Sub load_xs()
        Load_Djnum(Panbtn_xsyw)
    End Sub

    ''' <summary>
    ''' Writes into each status link of the panel the number of its documents: waiting for approval
    ''' (_dsh), not finished (_wwc) or pushed to this business and not yet received (_sendmessage).
    ''' </summary>
    Private Sub Load_Djnum(ByVal Pan As Control)
        ' Containers are searched recursively, so status links inside group boxes or nested panels
        ' are found too. The recursion runs before the link test on the same control.
        For Each c As Control In Pan.Controls
            If c.HasChildren Then Load_Djnum(c)
            ' The prefix test works on the lower-cased name, so "LLB" and "llb" both match. Links
            ' whose names start with another prefix, e.g. "lkb", are skipped and keep their text.
            If TypeOf c Is LinkLabel AndAlso c.Name.ToLower.StartsWith("llb") Then
                Dim llb_s As String = c.Name.ToLower
                ' Llb_Ywdj_Name maps the link's name to a document kind. An empty result means the
                ' link has no kind, and its text is left unchanged.
                Dim ywdj_s As String = Llb_Ywdj_Name(llb_s)
                If ywdj_s = "" Then Continue For
                ' The suffixes are tested in this order: _dsh, then _wwc, then _sendmessage. A
                ' name containing more than one takes the first match, and a name containing none
                ' keeps its designer text.
                If llb_s.IndexOf("_dsh") >= 0 Then
                    c.Text = MyState.Mdl_state.Get_Djnum_DSH(ywdj_s).ToString
                ElseIf llb_s.IndexOf("_wwc") >= 0 Then
                    c.Text = MyState.Mdl_state.Get_Djnum_NO_WC(ywdj_s).ToString
                ElseIf llb_s.IndexOf("_sendmessage") >= 0 Then
                    c.Text = MyState.Mdl_state.Get_Djnum_sendmessage(ywdj_s).ToString
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' A "▼" button shows a main-menu branch as a context menu under itself; when that menu closes
    ''' its items go back to the branch they came from.
    ''' </summary>
    Private Sub Show_Menu_At(ByVal Ctrl As Control, ByVal Cms As ContextMenuStrip, ByVal Owner As ToolStripMenuItem)
        ' The array is sized from the branch's item count; an empty branch gives a zero-length
        ' array and an empty menu. The items are copied out first because adding a ToolStripItem
        ' to another strip removes it from its current owner, which would change the collection
        ' while it is being read.
        Dim Items(Owner.DropDownItems.Count - 1) As ToolStripItem
        Owner.DropDownItems.CopyTo(Items, 0)
        ' Clearing leaves the strip empty before the branch's items arrive. ContextMenuStrip_sys
        ' is shared by two branches, so otherwise items from one could mix with the other.
        Cms.Items.Clear()
        ' After this AddRange the owner branch itself is empty. The items live on the context menu
        ' until ContextMenuStrip_Closed moves them back.
        Cms.Items.AddRange(Items)
        ' The Tag records which branch the items were taken from. This is the only link
        ' ContextMenuStrip_Closed has back to the owner, and it matters most for the shared
        ' ContextMenuStrip_sys.
        Cms.Tag = Owner
        ' The point is relative to Ctrl, so (0, Height) puts the menu's corner at the control's
        ' lower-left edge. For example, a button 30 pixels tall gives (0, 30).
        Cms.Show(Ctrl, New Point(0, Ctrl.Height))
    End Sub

    Private Sub ContextMenuStrip_Closed(sender As Object, e As ToolStripDropDownClosedEventArgs) Handles ContextMenuStrip_cgyw.Closed, ContextMenuStrip_ckgl.Closed, ContextMenuStrip_cwjs.Closed, ContextMenuStrip_cxbb.Closed, ContextMenuStrip_jcsjwh.Closed, ContextMenuStrip_jjgz.Closed, ContextMenuStrip_scgl.Closed, ContextMenuStrip_sys.Closed, ContextMenuStrip_xsyw.Closed
        ' One handler serves all nine strips. The strip is taken from the sender, and the branch
        ' from its Tag.
        Dim Cms As ContextMenuStrip = CType(sender, ContextMenuStrip)
        Dim Owner As ToolStripMenuItem = TryCast(Cms.Tag, ToolStripMenuItem)
        ' Without a Tag, the strip was not filled by Show_Menu_At, so there is no branch to return
        ' items to.
        If Owner Is Nothing Then Exit Sub
        ' The items are again copied out before moving, for the same reason as in Show_Menu_At.
        ' AddRange appends them in their old order, and since the branch was emptied on show, the
        ' original order comes back.
        Dim Items(Cms.Items.Count - 1) As ToolStripItem
        Cms.Items.CopyTo(Items, 0)
        Owner.DropDownItems.AddRange(Items)
        ' Clearing the Tag cuts the strip's link to the branch until the next Show_Menu_At sets it
        ' again.
        Cms.Tag = Nothing
    End Sub

    Private Sub TimerAutoBak_Tick(sender As Object, e As EventArgs) Handles TimerAutoBak.Tick
        ' Each tick hands over entirely to Auto_Bak; this handler does not decide whether a backup
        ' is due.
        Call Mdb_Bak.mdb_bak.Auto_Bak()
    End Sub

    ''' <summary>
    ''' One second after the start the FTP folder of the settings is asked once for a newer version.
    ''' </summary>
    Private Sub TimerSoft_update_Tick(sender As Object, e As EventArgs) Handles TimerSoft_update.Tick
        ' The timer is switched off before the FTP call. The check therefore runs once, and an
        ' exception from the call does not bring it back.
        TimerSoft_update.Enabled = False
        ' Both values are passed to Get_Ftp_Ver, but this handler reads neither afterwards. An FTP
        ' error therefore shows only as the button keeping its normal look.
        Dim Files() As String = Nothing, errmsg As String = ""
        ' The button turns red only when Is_New_Ver accepts the version read. Otherwise it keeps
        ' its text and colour from the designer.
        If FrmSet_SoftUpdate.Is_New_Ver(FrmSet_SoftUpdate.Get_Ftp_Ver(Files, errmsg)) Then
            btnsoft_update.Text = "发现新版本"
            btnsoft_update.ForeColor = Color.Red
        End If
    End Sub

    Private Sub Timer_dsh_Tick(sender As Object, e As EventArgs) Handles Timer_dsh.Tick
        Call MainWindow_Menu.Mdl_MainWindow_Menu.Disp_tx_dsh(True)
        ' The panel last chosen is found again by name in the form's own Controls. The IsNothing
        ' guard covers the time before Left_Btn_Click has stored a name.
        If Not IsNothing(Btn_left_Click_Pan_Name) Then Load_Djnum(Me.Controls(Btn_left_Click_Pan_Name))
    End Sub

    '—— the menu items, links and buttons that open the program's windows ——
    Private Sub Menu_产品资料_Click(sender As Object, e As EventArgs) Handles 产品资料ToolStripMenuItem.Click, 产品查询ToolStripMenuItem.Click, lkbcpzl1.Click, lkbcpzl2.Click, lkbcpzl4.Click, lkbcpzl5.Click, lkbcpcx1.Click, lkbcpcx2.Click, lkbcpcx4.Click, lkbcpcx5.Click
        ' Two menu items and several links share this handler. Every source opens the same window,
        ' so a new source only needs adding to the Handles clause.
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_产品资料()
    End Sub

    Private Sub Menu_客户信息_Click(sender As Object, e As EventArgs) Handles 客户信息ToolStripMenuItem.Click, lkbkhzl1.Click, lkbkhzl4.Click, lkbkhxx7.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_客户信息()
    End Sub

    Private Sub Menu_供应商信息_Click(sender As Object, e As EventArgs) Handles 供应商信息ToolStripMenuItem.Click, lkbgyszl1.Click, lkbgyszl2.Click, lkbgyszl5.Click, lkbgysxx7.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_供应商信息()
    End Sub

    Private Sub Menu_产品组装关系_Click(sender As Object, e As EventArgs) Handles 产品组装关系ToolStripMenuItem.Click, lkbzzgx1.Click, lkbzzgx2.Click, lkbzzgx4.Click, lkbzzgx5.Click
        ' An empty string is passed as the only argument to Menu_产品组装关系 from every source of this
        ' handler.
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_产品组装关系("")
    End Sub

    Private Sub Menu_仓库信息_Click(sender As Object, e As EventArgs) Handles 仓库信息ToolStripMenuItem.Click, lkbckxx1.Click, lkbckxx2.Click, lkbckxx4.Click, lkbckxx5.Click
        ' Set_info picks the list to edit by the string it is given. Changing the string changes
        ' which list opens.
        MyProg.Mdl_公共子程序.Set_info("仓库")
    End Sub

    Private Sub Menu_生产工序_Click(sender As Object, e As EventArgs) Handles 生产工序ToolStripMenuItem.Click, lkbscgx1.Click, lkbglscgx3.Click
        MyProg.Mdl_公共子程序.Set_info("生产工序")
    End Sub

    Private Sub Menu_库存查询_Click(sender As Object, e As EventArgs) Handles 库存查询ToolStripMenuItem.Click, lkbkccx1.Click, lkbkccx2.Click, lkbkccx4.Click, lkbkccx5.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_库存查询()
    End Sub

    Private Sub Menu_库存报警_Click(sender As Object, e As EventArgs) Handles 库存报警ToolStripMenuItem.Click, lkbkcbj1.Click, lkbkcbj2.Click, lkbkcbj4.Click, lkbkcbj5.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_库存报警()
    End Sub

    Private Sub Menu_商品库存汇总表_Click(sender As Object, e As EventArgs) Handles 商品库存汇总表ToolStripMenuItem.Click, lkbcpkchzb1.Click, lkbcpkchzb2.Click, lkbcpkchzb4.Click, lkbcpkchzb5.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_商品库存汇总表()
    End Sub

    Private Sub Menu_商品库存明细表_Click(sender As Object, e As EventArgs) Handles 商品库存明细表ToolStripMenuItem.Click, lkbcpkcmx5.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_商品库存明细表()
    End Sub

    Private Sub Menu_库存日变动表_Click(sender As Object, e As EventArgs) Handles 库存日变动表ToolStripMenuItem.Click, lkbkcrbdb1.Click, lkbkcrbdb2.Click, lkbkcrbdb4.Click, lkbkcrbdb5.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_库存日变动表()
    End Sub

    Private Sub Menu_产品被组装使用情况_Click(sender As Object, e As EventArgs) Handles 产品被组装使用情况ToolStripMenuItem.Click, lkbcpbzz1.Click, lkbcpbzz2.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_产品被组装使用情况()
    End Sub

    Private Sub Menu_产品组装成本查询_Click(sender As Object, e As EventArgs) Handles 产品组装成本查询ToolStripMenuItem.Click, lkbzzcb1.Click, lkbzzcb2.Click, lkbzzcb5.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_产品组装成本查询()
    End Sub

    ''' <summary>
    ''' This report has a menu item as its only source; no link on the panels opens it.
    ''' </summary>
    Private Sub Menu_产品组装清单查询_Click(sender As Object, e As EventArgs) Handles 产品组装清单查询ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_产品组装清单查询()
    End Sub

    Private Sub Menu_产品需求量变动表_Click(sender As Object, e As EventArgs) Handles 产品需求量变动表ToolStripMenuItem.Click, lkbckclxql3.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_产品需求量变动表()
    End Sub

    Private Sub Menu_商品销售汇总表_Click(sender As Object, e As EventArgs) Handles 产品销售汇总表ToolStripMenuItem.Click, lkbcpxshz1.Click, lkbcpxshz4.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_商品销售汇总表()
    End Sub

    Private Sub Menu_商品销售明细表_Click(sender As Object, e As EventArgs) Handles 产品销售明细表ToolStripMenuItem.Click, lkbcpxsmx4.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_商品销售明细表()
    End Sub

    Private Sub Menu_商品采购汇总表_Click(sender As Object, e As EventArgs) Handles 商品采购汇总表ToolStripMenuItem.Click, lkbcpcghz1.Click, lkbcpcghz2.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_商品采购汇总表()
    End Sub

    Private Sub Menu_商品采购明细表_Click(sender As Object, e As EventArgs) Handles 商品采购明细表ToolStripMenuItem.Click, lkbcpcgmx2.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_商品采购明细表()
    End Sub

    Private Sub Menu_供应商供货汇总表_Click(sender As Object, e As EventArgs) Handles 供应商供货汇总表ToolStripMenuItem.Click, lkbgysghhz2.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_供应商供货汇总表()
    End Sub

    Private Sub Menu_供应商供货明细表_Click(sender As Object, e As EventArgs) Handles 供应商供货明细表ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_供应商供货明细表()
    End Sub

    Private Sub Menu_客户销售汇总表_Click(sender As Object, e As EventArgs) Handles 客户销售汇总表ToolStripMenuItem.Click, lkbkhxshz4.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_客户销售汇总表()
    End Sub

    Private Sub Menu_客户销售明细表_Click(sender As Object, e As EventArgs) Handles 客户销售明细表ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_客户销售明细表()
    End Sub

    Private Sub Menu_客户应收帐簿_Click(sender As Object, e As EventArgs) Handles 客户应收帐簿ToolStripMenuItem.Click, lkbkhyszb4.Click, lkbkhyszb7.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_客户应收帐簿()
    End Sub

    Private Sub Menu_客户往来明细帐_Click(sender As Object, e As EventArgs) Handles 客户往来明细帐ToolStripMenuItem.Click, lkbkhwlmx4.Click, lkbkhwlmx7.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_客户往来明细帐()
    End Sub

    Private Sub Menu_供应商应付帐簿_Click(sender As Object, e As EventArgs) Handles 供应商应付帐簿ToolStripMenuItem.Click, lkbgysyfzb2.Click, lkbgysyfzb7.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_供应商应付帐簿()
    End Sub

    Private Sub Menu_供应商往来明细帐_Click(sender As Object, e As EventArgs) Handles 供应商往来明细帐ToolStripMenuItem.Click, lkbgyswlmx7.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_供应商往来明细帐()
    End Sub

    Private Sub Menu_产品借取数统计表_Click(sender As Object, e As EventArgs) Handles 产品借取数统计表ToolStripMenuItem1.Click, lkbcpjqstj5.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_产品借取数统计表()
    End Sub

    Private Sub Menu_外加工产品统计表_Click(sender As Object, e As EventArgs) Handles 外加工产品统计表ToolStripMenuItem.Click, lkbwjgcptj5.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_外加工产品统计表()
    End Sub

    Private Sub Menu_外加工产品明细表_Click(sender As Object, e As EventArgs) Handles 外加工产品明细表ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_外加工产品明细表()
    End Sub

    Private Sub Menu_员工操作业务查询_Click(sender As Object, e As EventArgs) Handles 员工操作业务查询ToolStripMenuItem.Click, lkbygczywcx5.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_员工操作业务查询()
    End Sub

    Private Sub Menu_业务进度表_Click(sender As Object, e As EventArgs) Handles 业务进度表ToolStripMenuItem.Click, BtnStart_Promt.Click
        ' BtnStart_Promt opens the same window as the menu item.
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_业务进度表()
    End Sub

    Private Sub Menu_单据状态_Click(sender As Object, e As EventArgs) Handles 单据状态ToolStripMenuItem.Click, lkbdjzt2.Click, lkbdjzt4.Click, lkbdjzt5.Click
        ' The report window is created here rather than through Mdl_MainWindow_Menu. It is shown
        ' modeless, and each click makes a new instance, so several can be open at once.
        Dim wind As New frmreport_dj_state
        wind.Show()
    End Sub

    Private Sub Menu_待审核业务提醒_Click(sender As Object, e As EventArgs) Handles 待审核业务提醒ToolStripMenuItem.Click, BtnReport_Dsh.Click
        ' The menu path passes False, while startup and Timer_dsh_Tick pass True to the same
        ' routine.
        MainWindow_Menu.Mdl_MainWindow_Menu.Disp_tx_dsh(False)
    End Sub

    Private Sub Menu_聊天室_Click(sender As Object, e As EventArgs) Handles Btntalk.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_聊天室()
    End Sub

    ''' <summary>
    ''' Three sources open the update check: the menu item, the button that TimerSoft_update_Tick
    ''' may turn red, and the version label in the status bar.
    ''' </summary>
    Private Sub Menu_软件升级_Click(sender As Object, e As EventArgs) Handles 软件升级ToolStripMenuItem.Click, btnsoft_update.Click, ToolStripLBver.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_检查更新()
    End Sub

    Private Sub Menu_采购询价_Click(sender As Object, e As EventArgs) Handles 采购询价ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购询价()
    End Sub

    Private Sub Menu_采购合同_Click(sender As Object, e As EventArgs) Handles 采购合同ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购合同()
    End Sub

    Private Sub Menu_采购订单_Click(sender As Object, e As EventArgs) Handles 采购订单ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购订单()
    End Sub

    Private Sub Menu_采购到货_Click(sender As Object, e As EventArgs) Handles 采购到货ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购到货()
    End Sub

    Private Sub Menu_采购验收_Click(sender As Object, e As EventArgs) Handles 采购验收ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购验收()
    End Sub

    Private Sub Menu_采购入库_Click(sender As Object, e As EventArgs) Handles 采购入库ToolStripMenuItem.Click, btnncgrk5.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购入库()
    End Sub

    Private Sub Menu_采购询价单管理_Click(sender As Object, e As EventArgs) Handles btncgxj_admin2.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购询价单管理()
    End Sub

    Private Sub Menu_采购合同管理_Click(sender As Object, e As EventArgs) Handles btncght_admin2.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购合同管理()
    End Sub

    Private Sub Menu_采购订单管理_Click(sender As Object, e As EventArgs) Handles btncgdd_admin2.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购订单管理()
    End Sub

    Private Sub Menu_采购到货管理_Click(sender As Object, e As EventArgs) Handles btncgdh_admin2.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购到货管理()
    End Sub

    Private Sub Menu_采购验收单管理_Click(sender As Object, e As EventArgs) Handles btncgys_admin2.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购验收单管理()
    End Sub

    Private Sub Menu_采购入库单管理_Click(sender As Object, e As EventArgs) Handles btncgrk_admin2.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购入库单管理()
    End Sub

    Private Sub Menu_销售报价_Click(sender As Object, e As EventArgs) Handles 销售报价ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_销售报价()
    End Sub

    Private Sub Menu_销售合同_Click(sender As Object, e As EventArgs) Handles 销售合同ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_销售合同()
    End Sub

    Private Sub Menu_销售订单_Click(sender As Object, e As EventArgs) Handles 销售订单ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_销售订单()
    End Sub

    Private Sub Menu_销售出库_Click(sender As Object, e As EventArgs) Handles 销售出库ToolStripMenuItem.Click, btnxsck4.Click, btnnxsck5.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_销售出库()
    End Sub

    Private Sub Menu_销售报价管理_Click(sender As Object, e As EventArgs) Handles btnxsbj_admin4.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_销售报价管理()
    End Sub

    Private Sub Menu_销售合同管理_Click(sender As Object, e As EventArgs) Handles btnxsht_admin4.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_销售合同管理()
    End Sub

    Private Sub Menu_销售订单管理_Click(sender As Object, e As EventArgs) Handles btnxsdd_admin4.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_销售订单管理()
    End Sub

    Private Sub Menu_库存盘点_Click(sender As Object, e As EventArgs) Handles 库存盘点ToolStripMenuItem.Click, btnnkcpd5.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_库存盘点()
    End Sub

    Private Sub Menu_库存转仓_Click(sender As Object, e As EventArgs) Handles 库存转仓ToolStripMenuItem.Click, btnnkczc5.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_库存转仓()
    End Sub

    Private Sub Menu_库存报损_Click(sender As Object, e As EventArgs) Handles 库存报损ToolStripMenuItem.Click, btnnkcbs5.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_库存报损()
    End Sub

    Private Sub Menu_库存报废_Click(sender As Object, e As EventArgs) Handles 库存报废ToolStripMenuItem.Click, btnnkcbf5.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_库存报废()
    End Sub

    Private Sub Menu_存货调价_Click(sender As Object, e As EventArgs) Handles 存货调价ToolStripMenuItem.Click, btnnchtj5.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_存货调价()
    End Sub

    Private Sub Menu_产品形态转换_Click(sender As Object, e As EventArgs) Handles 产品形态转换ToolStripMenuItem.Click, btnnxtzh5.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_产品形态转换()
    End Sub

    Private Sub Menu_其它入库_Click(sender As Object, e As EventArgs) Handles 其它入库ToolStripMenuItem.Click, btnnqtrk5.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_其它入库()
    End Sub

    Private Sub Menu_其它出库_Click(sender As Object, e As EventArgs) Handles 其它出库ToolStripMenuItem.Click, btnnqtck5.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_其它出库()
    End Sub

    Private Sub Menu_借取单管理_Click(sender As Object, e As EventArgs) Handles btnnjq5.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_借取单管理()
    End Sub

    Private Sub Menu_领料出库_Click(sender As Object, e As EventArgs) Handles 领料出库ToolStripMenuItem.Click, btnnllck3.Click, btnnllck3_2.Click, btnnllck5.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_领料出库()
    End Sub

    Private Sub Menu_生产入库_Click(sender As Object, e As EventArgs) Handles 生产入库ToolStripMenuItem.Click, btnnscrk3.Click, btnnscrk3_2.Click, btnnscrk5.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_生产入库()
    End Sub

    Private Sub Menu_生产任务_Click(sender As Object, e As EventArgs) Handles btnnscrw3.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_生产任务()
    End Sub

    Private Sub Menu_委托外加工单_Click(sender As Object, e As EventArgs) Handles 委托外加工单ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_委托外加工单()
    End Sub

    Private Sub Menu_外加工出库_Click(sender As Object, e As EventArgs) Handles 外加工出库ToolStripMenuItem.Click, btnnwjgck5.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_外加工出库()
    End Sub

    Private Sub Menu_外加工入库_Click(sender As Object, e As EventArgs) Handles 外加工入库ToolStripMenuItem.Click, btnnwjgrk5.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_外加工入库()
    End Sub

    ''' <summary>
    ''' Click and LinkClicked events share this handler. It is possible because the signature takes
    ''' plain EventArgs, which the link event's args derive from.
    ''' </summary>
    Private Sub Menu_组装预览_Click(sender As Object, e As EventArgs) Handles 组装预览ToolStripMenuItem.Click, btnzzyl1.Click, btnzzyl5.Click, llbzzyl2.Click, lkbclzdzzs1.LinkClicked, lkbclzdzzs2.LinkClicked, lkbclzdzzs5.LinkClicked
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_组装预览()
    End Sub

    Private Sub Menu_设置生产工序所需的产品清单_Click(sender As Object, e As EventArgs) Handles 设置生产工序所需的产品清单ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_设置生产工序所需的产品清单()
    End Sub

    Private Sub Menu_工序物料管理_Click(sender As Object, e As EventArgs) Handles 工序物流管理ToolStripMenuItem.Click, lkbcjzxwlgl3.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_工序物料管理()
    End Sub

    ''' <summary>
    ''' This handler listens to LinkClicked, which fires only on the link area of the label, not on
    ''' every click on the control.
    ''' </summary>
    Private Sub Menu_工序物料流转_Click(sender As Object, e As EventArgs) Handles lkbgxwllz3.LinkClicked
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_工序物料流转()
    End Sub

    Private Sub Menu_工序物料损耗_Click(sender As Object, e As EventArgs) Handles lkbgxwlsh3.LinkClicked
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_工序物料损耗()
    End Sub

    Private Sub Menu_工序物料数量增加_Click(sender As Object, e As EventArgs) Handles lkbgxwlslzj3.LinkClicked
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_工序物料数量增加()
    End Sub

    Private Sub Menu_工序物料形态转换_Click(sender As Object, e As EventArgs) Handles lkbgxwlxtzh3.LinkClicked
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_工序物料形态转换()
    End Sub

    Private Sub Menu_其它收入_Click(sender As Object, e As EventArgs) Handles 其它收入ToolStripMenuItem.Click, btnqtsr7.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_其它收入()
    End Sub

    Private Sub Menu_费用支出_Click(sender As Object, e As EventArgs) Handles 费用支出ToolStripMenuItem.Click, btnfyzc7.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_费用支出()
    End Sub

    Private Sub Menu_预收款单_Click(sender As Object, e As EventArgs) Handles 预收款单ToolStripMenuItem.Click, btnkhjs8.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_预收款单()
    End Sub

    Private Sub Menu_预付款单_Click(sender As Object, e As EventArgs) Handles 预付款单ToolStripMenuItem.Click, btngysjs8.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_预付款单()
    End Sub

    Private Sub Menu_收款单查询_Click(sender As Object, e As EventArgs) Handles 收款单查询ToolStripMenuItem2.Click, lkbckskd7.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_收款单查询()
    End Sub

    Private Sub Menu_付款单查询_Click(sender As Object, e As EventArgs) Handles 付款单查询ToolStripMenuItem2.Click, lkbckfkd7.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_付款单查询()
    End Sub

    Private Sub Menu_客户结算_Click(sender As Object, e As EventArgs) Handles llbkhjs4.LinkClicked
        ' The customer settlement link leads to Menu_收款, not to a routine with the handler's own
        ' name.
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_收款()
    End Sub

    Private Sub Menu_供应商结算_Click(sender As Object, e As EventArgs) Handles llbgysjs2.LinkClicked
        ' Likewise, the supplier settlement link leads to Menu_付款.
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_付款()
    End Sub

    Private Sub Menu_结算方式_Click(sender As Object, e As EventArgs) Handles 结算方式ToolStripMenuItem.Click, lkbjsfs7.Click
        ' The form is shown modally and disposed once ShowDialog returns, because a modal form is
        ' only hidden, not disposed, when it closes.
        Dim frm As New frmjsfs
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub Menu_费用类别_Click(sender As Object, e As EventArgs) Handles 费用类别ToolStripMenuItem.Click, lkbfylb7.Click
        ' Set_Lb is a separate helper from Set_info, also keyed by the string it receives.
        MyProg.Mdl_公共子程序.Set_Lb("费用")
    End Sub

    Private Sub Menu_收入类别_Click(sender As Object, e As EventArgs) Handles 收入类别ToolStripMenuItem.Click, lkbsrlb7.Click
        MyProg.Mdl_公共子程序.Set_Lb("收入")
    End Sub

    Private Sub Menu_工序单价表_Click(sender As Object, e As EventArgs) Handles 工序单价表ToolStripMenuItem.Click, lkbgxdjb6.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_工序单价表()
    End Sub

    Private Sub Menu_录入计件工资_Click(sender As Object, e As EventArgs) Handles 录入计件工资ToolStripMenuItem.Click, btnjjgz6.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_录入计件工资()
    End Sub

    Private Sub Menu_查询计件工资_Click(sender As Object, e As EventArgs) Handles 查询计件工资ToolStripMenuItem.Click, lkbckjjgz6.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_查询计件工资()
    End Sub

    Private Sub Menu_录入工资单_Click(sender As Object, e As EventArgs) Handles 录入工资单ToolStripMenuItem.Click, btngzd6.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_录入工资单()
    End Sub

    Private Sub Menu_查询工资单_Click(sender As Object, e As EventArgs) Handles 查询工资单ToolStripMenuItem.Click, lkbckgzd6.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_查询工资单()
    End Sub

    Private Sub Menu_员工工资统计_Click(sender As Object, e As EventArgs) Handles 员工工资统计ToolStripMenuItem.Click, lkbyggztj6.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_员工工资统计()
    End Sub

    Private Sub Menu_增加工资的项目_Click(sender As Object, e As EventArgs) Handles 增加工资的项目ToolStripMenuItem.Click, lkbzjgzxm6.Click
        MyProg.Mdl_公共子程序.Set_info("增加工资的项目")
    End Sub

    Private Sub Menu_减少工资的项目_Click(sender As Object, e As EventArgs) Handles 减少工资的项目ToolStripMenuItem.Click, lkbjsgzxm6.Click
        MyProg.Mdl_公共子程序.Set_info("减少工资的项目")
    End Sub

    Private Sub Menu_只录入不计算的工资项目_Click(sender As Object, e As EventArgs) Handles 只录入不计算的项目ToolStripMenuItem.Click, lkbbjsxm6.Click
        MyProg.Mdl_公共子程序.Set_info("只录入不计算的工资项目")
    End Sub

    Private Sub Menu_产品类别_Click(sender As Object, e As EventArgs) Handles 产品类别ToolStripMenuItem.Click
        ' The product category list has only the menu item as a source.
        MyProg.Mdl_公共子程序.Set_Lb("产品类别")
    End Sub

    Private Sub Menu_客户类别_Click(sender As Object, e As EventArgs) Handles 客户类别ToolStripMenuItem.Click, lkbkhlb4.Click
        MyProg.Mdl_公共子程序.Set_Lb("客户类别")
    End Sub

    Private Sub Menu_供应商类别_Click(sender As Object, e As EventArgs) Handles 供应商类别ToolStripMenuItem.Click, lkbgyslb2.Click, lkbgyslb5.Click
        MyProg.Mdl_公共子程序.Set_Lb("供应商类别")
    End Sub

    Private Sub Menu_产品单位_Click(sender As Object, e As EventArgs) Handles 单位ToolStripMenuItem.Click
        MyProg.Mdl_公共子程序.Set_info("产品单位")
    End Sub

    Private Sub Menu_产品产地_Click(sender As Object, e As EventArgs) Handles 产品产地ToolStripMenuItem.Click
        MyProg.Mdl_公共子程序.Set_info("产品产地")
    End Sub

    Private Sub Menu_产品品牌_Click(sender As Object, e As EventArgs) Handles 产品品牌ToolStripMenuItem.Click
        MyProg.Mdl_公共子程序.Set_info("产品品牌")
    End Sub

    Private Sub Menu_产品材质_Click(sender As Object, e As EventArgs) Handles 产品材质ToolStripMenuItem.Click
        MyProg.Mdl_公共子程序.Set_info("产品材质")
    End Sub

    Private Sub Menu_产品状态_Click(sender As Object, e As EventArgs) Handles 产品状态ToolStripMenuItem.Click
        MyProg.Mdl_公共子程序.Set_info("产品状态")
    End Sub

    Private Sub Menu_生产工艺_Click(sender As Object, e As EventArgs) Handles 生产工艺ToolStripMenuItem.Click
        MyProg.Mdl_公共子程序.Set_info("生产工艺")
    End Sub

    Private Sub Menu_货架号_Click(sender As Object, e As EventArgs) Handles 货架号ToolStripMenuItem.Click
        MyProg.Mdl_公共子程序.Set_info("货架号")
    End Sub

    Private Sub Menu_信用等级_Click(sender As Object, e As EventArgs) Handles 信用等级ToolStripMenuItem.Click
        MyProg.Mdl_公共子程序.Set_info("信用等级")
    End Sub

    Private Sub Menu_经营范围_Click(sender As Object, e As EventArgs) Handles 经营范围ToolStripMenuItem.Click
        MyProg.Mdl_公共子程序.Set_info("经营范围")
    End Sub

    Private Sub Menu_货款结算方式_Click(sender As Object, e As EventArgs) Handles 货款结算方式ToolStripMenuItem.Click
        MyProg.Mdl_公共子程序.Set_info("货款结算方式")
    End Sub

    Private Sub Menu_发货方式_Click(sender As Object, e As EventArgs) Handles 发货方式ToolStripMenuItem.Click
        MyProg.Mdl_公共子程序.Set_info("发货方式")
    End Sub

    Private Sub Menu_其它属性_Click(sender As Object, e As EventArgs) Handles 其它属性ToolStripMenuItem.Click
        MyProg.Mdl_公共子程序.Set_info("其它属性")
    End Sub

    Private Sub Menu_其它入库业务类型_Click(sender As Object, e As EventArgs) Handles 其它入库业务类型ToolStripMenuItem.Click
        MyProg.Mdl_公共子程序.Set_info("其它入库业务类型")
    End Sub

    Private Sub Menu_其它出库业务类型_Click(sender As Object, e As EventArgs) Handles 其它出库业务类型ToolStripMenuItem.Click
        MyProg.Mdl_公共子程序.Set_info("其它出库业务类型")
    End Sub

    Private Sub Menu_业务单据的备注_Click(sender As Object, e As EventArgs) Handles 业务单据的备注ToolStripMenuItem.Click, lkbywdjbz2.Click, lkbywdjbz4.Click
        MyProg.Mdl_公共子程序.Set_info("业务单据的备注")
    End Sub

    Private Sub Menu_协议范本_Click(sender As Object, e As EventArgs) Handles 协议范本ToolStripMenuItem.Click, lkbxyfb2.Click, lkbxyfb4.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_协议范本()
    End Sub

    Private Sub Menu_公司信息_Click(sender As Object, e As EventArgs) Handles 公司信息ToolStripMenuItem.Click, lkbgsxx8.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_公司信息()
    End Sub

    Private Sub Menu_系统设置_Click(sender As Object, e As EventArgs) Handles 系统设置ToolStripMenuItem1.Click, lkbxtsz8.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_系统设置()
    End Sub

    Private Sub Menu_员工信息与权限_Click(sender As Object, e As EventArgs) Handles 员工信息与权限ToolStripMenuItem.Click, lkbygxx8.Click, lkbygxx6.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_员工信息与权限()
    End Sub

    Private Sub Menu_更换操作员_Click(sender As Object, e As EventArgs) Handles 更换操作员ToolStripMenuItem.Click, lkbggczy8.Click
        ' The operator change passes False here; the meaning of the flag lies in Chg_Yg.
        MyProg.Mdl_公共子程序.Chg_Yg(False)
    End Sub

    Private Sub Menu_打印设置_Click(sender As Object, e As EventArgs) Handles 打印设置ToolStripMenuItem.Click, lkbdysz8.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_打印设置()
    End Sub

    Private Sub Menu_结帐_Click(sender As Object, e As EventArgs) Handles 结帐ToolStripMenuItem.Click, lkbjz8.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_结帐()
    End Sub

    Private Sub Menu_结束期初_Click(sender As Object, e As EventArgs) Handles 结束期初ToolStripMenuItem.Click, 结束期初ToolStripMenuItem1.Click
        ' Both menu items call END_QCJZ directly, without any window from Mdl_MainWindow_Menu in
        ' between.
        MyProg.Mdl_公共子程序.END_QCJZ()
    End Sub

    Private Sub Menu_录入商品的期初库存成本单价_Click(sender As Object, e As EventArgs) Handles 录入商品的期初库存成本单价ToolStripMenuItem.Click, 录入商品的期初库存成本单价ToolStripMenuItem1.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_录入商品的期初库存成本单价()
    End Sub

    Private Sub Menu_录入客户的期初应收款_Click(sender As Object, e As EventArgs) Handles 录入客户的期初应收款ToolStripMenuItem.Click, 录入客户的期初应收款ToolStripMenuItem1.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_录入客户的期初应收款()
    End Sub

    Private Sub Menu_录入供应商的期初应付款_Click(sender As Object, e As EventArgs) Handles 录入供应商的期初应付款ToolStripMenuItem.Click, 录入供应商的期初应付款ToolStripMenuItem1.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_录入供应商的期初应付款()
    End Sub

    Private Sub Menu_系统日志_Click(sender As Object, e As EventArgs) Handles 系统日志ToolStripMenuItem.Click, lkbxtrz8.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_系统日志()
    End Sub

    Private Sub Menu_系统重建_Click(sender As Object, e As EventArgs) Handles 系统重建ToolStripMenuItem.Click, lkbxtcj8.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_系统重建()
    End Sub

    Private Sub Menu_关于系统_Click(sender As Object, e As EventArgs) Handles 关于系统ToolStripMenuItem.Click, lkbabout8.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_关于系统()
    End Sub

    Private Sub Menu_使用帮助_Click(sender As Object, e As EventArgs) Handles 使用帮助ToolStripMenuItem.Click, lkbhelp8.Click
        MyProg.Mdl_公共子程序.Show_Help("")
    End Sub

    Private Sub Menu_清空所有数据_Click(sender As Object, e As EventArgs) Handles 清空所有数据ToolStripMenuItem.Click, lkbclsall8.Click
        ' The link and the menu item both reach Cls_ALL_data directly, with no prompt in this
        ' handler.
        MyProg.Mdl_公共子程序.Cls_ALL_data()
    End Sub

    Private Sub Menu_删除单据_Click(sender As Object, e As EventArgs) Handles 删除单据ToolStripMenuItem.Click, lkbscdj8.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_删除单据()
    End Sub

    Private Sub Menu_删除记忆的客户单价_Click(sender As Object, e As EventArgs) Handles 删除记忆的客户单价ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_删除记忆的客户单价()
    End Sub

    Private Sub Menu_删除所有记忆的客户单价_Click(sender As Object, e As EventArgs) Handles lkbsckhdj8.Click
        ' The link calls the _all routine, while the menu item in the next handlers calls the
        ' single routine. The two sources of this feature lead to different calls.
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_删除所有记忆的客户单价_all()
    End Sub

    Private Sub Menu_删除记忆的供应商单价_Click(sender As Object, e As EventArgs) Handles 删除记忆的供应商单价ToolStripMenuItem.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_删除记忆的供应商单价()
    End Sub

    Private Sub Menu_删除所有记忆的供应商单价_Click(sender As Object, e As EventArgs) Handles lkbscgysdj8.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_删除所有记忆的供应商单价_all()
    End Sub

    Private Sub Menu_清除所有表格的格式设置_Click(sender As Object, e As EventArgs) Handles 清除所有表格的格式设置ToolStripMenuItem.Click, lkbscbgsz8.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_清除所有表格的格式设置()
    End Sub

    Private Sub Menu_导入旧版软件里的数据_Click(sender As Object, e As EventArgs) Handles 导入旧版软件里的数据ToolStripMenuItem.Click, lkbinold8.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_导入旧版软件里的数据()
    End Sub

    Private Sub Menu_退出系统_Click(sender As Object, e As EventArgs) Handles 退出系统ToolStripMenuItem.Click, UcLeft_Exit.Click
        ' Close goes through the normal closing events of the form, unlike the End statements used
        ' when startup fails.
        Me.Close()
    End Sub

    Private Sub Menu_从excel文件导入产品信息_Click(sender As Object, e As EventArgs) Handles 从excel文件导入产品信息ToolStripMenuItem.Click, 从excel文件导入产品信息ToolStripMenuItem1.Click
        ' A new Class_SP is made on each click. Products are imported with "Excel" and False,
        ' while customers and suppliers below pass True; the flag is interpreted by the import
        ' routines.
        Dim cls As New Class_SP
        cls.从文件导入商品("Excel", False)
    End Sub

    Private Sub Menu_从excel文件导入产品组装关系_Click(sender As Object, e As EventArgs) Handles 从excel文件导入产品组装关系ToolStripMenuItem.Click, 从excel文件导入产品组装关系ToolStripMenuItem1.Click
        Dim cls As New Class_SP
        ' The assembly import uses the same class as the product import but calls In_cp_zzgx, with
        ' no arguments.
        cls.In_cp_zzgx()
    End Sub

    Private Sub Menu_从excel文件导入客户信息_Click(sender As Object, e As EventArgs) Handles 从excel文件导入客户信息ToolStripMenuItem.Click, 从excel文件导入客户信息ToolStripMenuItem1.Click
        Dim cls As New Class_Kh
        cls.从文件导入客户("Excel", True)
    End Sub

    Private Sub Menu_从excel文件导入供应商信息_Click(sender As Object, e As EventArgs) Handles 从excel文件导入供应商信息ToolStripMenuItem.Click, 从excel文件导入供应商信息ToolStripMenuItem1.Click
        Dim cls As New Class_gys
        cls.从文件导入供应商("Excel", True)
    End Sub

    Private Sub Btn_采购业务_Click(sender As Object, e As EventArgs) Handles btncgyw1.Click
        ' The clicked control is the anchor, so the menu opens just under whichever button or link
        ' was used.
        Show_Menu_At(CType(sender, Control), ContextMenuStrip_cgyw, 采购业务ToolStripMenuItem)
    End Sub

    Private Sub Btn_销售业务_Click(sender As Object, e As EventArgs) Handles btnxsyw1.Click
        Show_Menu_At(CType(sender, Control), ContextMenuStrip_xsyw, 销售业务ToolStripMenuItem)
    End Sub

    Private Sub Btn_生产管理_Click(sender As Object, e As EventArgs) Handles btnscgl1.Click, lkbscgl3.Click
        ' A link on the production panel opens the same branch as the button, placed under the
        ' link.
        Show_Menu_At(CType(sender, Control), ContextMenuStrip_scgl, 生产管理ToolStripMenuItem)
    End Sub

    Private Sub Btn_仓库管理_Click(sender As Object, e As EventArgs) Handles btnckgl1.Click
        Show_Menu_At(CType(sender, Control), ContextMenuStrip_ckgl, 仓库管理ToolStripMenuItem)
    End Sub

    Private Sub Btn_员工工资_Click(sender As Object, e As EventArgs) Handles btnyggz1.Click
        ' The wage button uses ContextMenuStrip_jjgz and the 计件工资 branch.
        Show_Menu_At(CType(sender, Control), ContextMenuStrip_jjgz, 计件工资ToolStripMenuItem)
    End Sub

    Private Sub Btn_财务结算_Click(sender As Object, e As EventArgs) Handles btncwjs1.Click
        ' The settlement button uses ContextMenuStrip_cwjs with the 其它业务 branch.
        Show_Menu_At(CType(sender, Control), ContextMenuStrip_cwjs, 其它业务ToolStripMenuItem)
    End Sub

    Private Sub Btn_基础数据_Click(sender As Object, e As EventArgs) Handles btnjcsjwh1.Click
        Show_Menu_At(CType(sender, Control), ContextMenuStrip_jcsjwh, 基础数据维护ToolStripMenuItem1)
    End Sub

    Private Sub Btn_所有报表_Click(sender As Object, e As EventArgs) Handles lkbbb1.Click, lkbbb2.Click, lkbbb4.Click, lkbbb5.Click, lkbbb6.Click
        ' Five report links on different panels share one strip and one branch. Only the anchor
        ' control changes where the menu appears.
        Show_Menu_At(CType(sender, Control), ContextMenuStrip_cxbb, 查询报表ToolStripMenuItem)
    End Sub

    Private Sub Btn_期初建帐_Click(sender As Object, e As EventArgs) Handles lkbqcjz8.LinkClicked
        ' This handler and the next one both use ContextMenuStrip_sys. The Tag set by Show_Menu_At
        ' decides which branch gets the items back when the menu closes.
        Show_Menu_At(CType(sender, Control), ContextMenuStrip_sys, 期初建帐ToolStripMenuItem)
    End Sub

    Private Sub Btn_批量导入数据_Click(sender As Object, e As EventArgs) Handles lkbindata8.LinkClicked
        ' This handler fills the shared ContextMenuStrip_sys with the 批量导入数据 branch instead of the
        ' 期初建帐 one.
        Show_Menu_At(CType(sender, Control), ContextMenuStrip_sys, 批量导入数据ToolStripMenuItem)
    End Sub
End Class
