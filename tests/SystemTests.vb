Imports lanrinia
Imports lanrinia.MyRunTimes
Imports lanrinia.MyVal

Namespace lanrinia.Tests

    ''' <summary>
    ''' The system tools through their own windows, on fresh copies of the program's empty data
    ''' files; message boxes are answered Yes (or OK), other dialogs closed.
    ''' </summary>
    Public Class SystemTests
        Implements IDisposable

        Private ReadOnly Dir As String
        ''' <summary>
        ''' Closer ticks every 200 ms on the UI message loop, so it also fires inside the loop of a
        ''' modal dialog that a PerformClick has opened, and Answer_Dialogs can dismiss that dialog
        ''' instead of leaving the test blocked.
        ''' </summary>
        Private ReadOnly Closer As New Timer With {.Interval = 200}

        Public Sub New()

            ' Each test gets its own data copy in Dir. Tests that change files or settings
            ' (settings, FTP, import and backup tests) work only inside this folder.
            TestUi.Guard()
            Dir = TestUi.Fresh_Data("system")
            ' Every test starts as operator "0001" holding the whole list from Get_ALL_Qx_List.
            ' Two_Operators_See_Each_Others_Lines later switches the operator to T01 itself.
            OC_Curr_Gh = "0001"
            OC_Curr_Gh_Qx = MyYgxx.Mdl_相关函数_员工.Get_ALL_Qx_List()
            ' The handler is attached before Start, so even the first tick answers dialogs.
            AddHandler Closer.Tick, AddressOf Answer_Dialogs
            Closer.Start()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose

            ' Forms close while Closer is still running, so any modal dialog shown during closing
            ' can still be answered. After that, the globals a test may have changed are reset and
            ' the shared connection is closed.
            TestUi.Close_Forms()
            Closer.Stop()
            OC_Curr_Gh = ""
            LOA_Int_Dw2_Use_Flag = 0
            CNmain.Close()
        End Sub

        ''' <summary>The texts of the message boxes answered (Mono's message box keeps its text in msgbox_text).</summary>
        Private Shared ReadOnly Told As New List(Of String)

        ''' <summary>
        ''' At most one modal form is handled per tick, because every path that reaches the end of
        ''' the loop body leaves with Exit For. A second dialog is handled on a later tick.
        ''' </summary>
        Private Shared Sub Answer_Dialogs(sender As Object, e As EventArgs)
            For Each f As Form In Application.OpenForms
                ' Non-modal forms are the windows under test, shown with Show, so they are
                ' skipped.
                If Not f.Modal Then Continue For
                ' GetField returns Nothing for forms that have no such private field. Only message
                ' boxes therefore add text to Told, and the text is read before the box is
                ' answered.
                Dim Msg = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                If Msg IsNot Nothing Then Told.Add(CStr(Msg.GetValue(f)))
                ' In a single-line If, every statement after Then joined by colons belongs to the
                ' Then part. So Exit For runs only when the form is of this type.
                If TypeOf f Is frmreport_wxxcx_select_ywlx Then CType(f, frmreport_wxxcx_select_ywlx).btnxsdd.PerformClick() : Exit For
                If TypeOf f Is Frmdjsavetype_select Then CType(f, Frmdjsavetype_select).Btnzs.PerformClick() : Exit For
                ' Access-key ampersands are stripped before comparing, so a button labelled "&Yes"
                ' matches "Yes".
                Dim Btn As Button = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes" OrElse b.Text.Replace("&", "") = "OK")
                ' A modal form with neither a Yes nor an OK button is closed, which leaves its
                ' DialogResult as Cancel.
                If Btn IsNot Nothing Then Btn.PerformClick() Else f.Close()
                Exit For
            Next
        End Sub

        ''' <summary>
        ''' Count expects a query with one scalar result, such as count(*), which always yields
        ''' exactly one row. It returns that first cell of the first table.
        ''' </summary>
        Private Shared Function Count(ByVal Sql As String) As Integer
            Dim Ds As DataSet = Nothing
            CNmain.RunSql(Sql, Ds)
            Return CInt(Ds.Tables(0).Rows(0)(0))
        End Function

        <Fact>
        Public Sub A_Setting_Saved_On_The_Settings_Page_Is_Read_After_A_Restart()
            Using F As New frmset_para
                F.Show()
                ' First throws if no row's first cell holds this text, so a missing setting fails
                ' the test at this point.
                Dim Row As DataGridViewRow = F.DGV.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = "是否使用单位2")
                Row.Cells(1).Value = "1"
                F.BtnSave.PerformClick()
            End Using
            ' The flag is zeroed and the connection reopened on the same file in Dir. The
            ' assertion can then pass only if Read_sysinfo reads the saved "1" back from kcdb.mdb.
            LOA_Int_Dw2_Use_Flag = 0
            CNmain.Close()
            CNmain.OpenDb("access", IO.Path.Combine(Dir, "kcdb.mdb"), "", Mdb_Pass, "")
            Mdl_读系统表.Read_sysinfo()
            Assert.Equal(1, LOA_Int_Dw2_Use_Flag)
        End Sub

        <Fact>
        Public Sub Numbering_Changed_On_Its_Page_Gives_The_Next_Number()
            Using F As New frmset_ywdjbh
                F.Show()
                Dim Row As DataGridViewRow = F.DGV.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("单据类型").Value) = "推送消息")
                Row.Cells("前缀").Value = "TS"
                Row.Cells("流水号位数").Value = 3
                Row.Cells("当前流水号").Value = 7
                F.BtnSave.PerformClick()
            End Using
            ' The prefix TS plus serial 7 padded to 3 digits gives TS007. The next call is
            ' expected to give TS008, so the call with True has moved the stored serial on by one.
            Assert.Equal("TS007", MyDJBH.Mdl_单据编号.GetORSet_New_Djbh("推送消息", True))
            Assert.Equal("TS008", MyDJBH.Mdl_单据编号.GetORSet_New_Djbh("推送消息", False))
        End Sub

        <Fact>
        Public Sub The_Licence_Service_Refuses_A_Merchant_Number()
            Using F As New frmsoftid
                F.Show()
                F.txtsoftid.Text = "S123"
                F.BtnSave.PerformClick()
                Assert.NotEqual("", F.lberrmsg.Text)
            End Using
            ' The refusal is checked both in memory and in the stored settings, so a value kept in
            ' either place would fail the test.
            Assert.Equal("", Class_ocean.SOFTID)
            Assert.Equal("", Mdl_读系统表.Read_sysinfo_simp_para("softid"))
        End Sub

        <Fact>
        Public Sub A_Pushed_Message_Is_Counted_For_Its_Business()
            ' The window is opened for 采购订单 but sends with the kind 采购入库单. The counts show the
            ' message is counted under the kind it was sent with, and not under an unrelated kind.
            Using F As New frmyw_SendMessage("采购订单")
                F.Show()
                F.cmbsendywlx.Text = "采购入库单"
                F.txtbz.Text = "请入库, it's urgent"
                F.BtnSave.PerformClick()
                ' A filled txtdjbh shows that saving assigned a document number.
                Assert.NotEqual("", F.txtdjbh.Text)
            End Using
            Assert.Equal(1, MyState.Mdl_state.Get_Djnum_sendmessage("采购入库单"))
            Assert.Equal(0, MyState.Mdl_state.Get_Djnum_sendmessage("销售订单"))
        End Sub

        <Fact>
        Public Sub Two_Operators_See_Each_Others_Lines()
            ' Yg_Exec binds the five values to the ? placeholders in order. This creates the
            ' second operator T01.
            MyYgxx.Mdl_相关函数_员工.Yg_Exec("insert into 员工信息 (工号,姓名,用户组,密码,有效) values (?,?,?,?,?)", "T01", "张三", "", "", True)
            Using F As New Frmtalk
                F.Show()
                F.txtinput.Text = "你好"
                F.BtnSend.PerformClick()
            End Using
            ' From here on, the second window sends as T01. Its txtrec must still show the line
            ' that 0001 sent from the first window.
            OC_Curr_Gh = "T01"
            Using F As New Frmtalk
                F.Show()
                F.txtinput.Text = "收到"
                F.BtnSend.PerformClick()
                Assert.Contains("系统管理员(0001)", F.txtrec.Text)
                Assert.Contains("张三(T01)", F.txtrec.Text)
                ' The earlier message must appear before the later one in the received text.
                Assert.True(F.txtrec.Text.IndexOf("你好") < F.txtrec.Text.IndexOf("收到"))
            End Using
        End Sub

        <Fact>
        Public Sub Deleting_Documents_Removes_Those_Of_The_Dates_Chosen()
            ' XD1, which has one detail row, lies inside the date range picked below. XD2 lies
            ' outside it and must survive.
            CNmain.RunSql("insert into 业务单据 (业务类型,单据编号,日期) values ('销售订单','XD1','2024-03-05 10:00:00')")
            CNmain.RunSql("insert into 业务单据明细 (业务类型,单据编号,产品编号) values ('销售订单','XD1','P1')")
            CNmain.RunSql("insert into 业务单据 (业务类型,单据编号,日期) values ('销售订单','XD2','2024-05-05 10:00:00')")
            Using F As New frmDel_DJ
                F.Show()
                F.DTPrq1.Value = New Date(2024, 3, 1)
                F.DTPrq2.Value = New Date(2024, 3, 31)
                ' Any confirmation that btndel raises is answered Yes by Closer.
                F.btndel.PerformClick()
            End Using
            Assert.Equal(0, Count("select count(*) from 业务单据 where 单据编号='XD1'"))
            Assert.Equal(0, Count("select count(*) from 业务单据明细 where 单据编号='XD1'"))
            Assert.Equal(1, Count("select count(*) from 业务单据 where 单据编号='XD2'"))
        End Sub

        <Fact>
        Public Sub A_Newer_Version_On_The_Ftp_Server_Is_Found_And_Fetched()
            Dim Ftp_Dir As String = IO.Path.Combine(Dir, "ftp")
            IO.Directory.CreateDirectory(Ftp_Dir)
            ' The server's version file holds the version on its first line and one file to fetch
            ' on each following line.
            IO.File.WriteAllText(IO.Path.Combine(Ftp_Dir, "update_ck.txt"), "99.0.0.0" & vbLf & "new.dll" & vbLf)
            IO.File.WriteAllText(IO.Path.Combine(Ftp_Dir, "new.dll"), "NEW")
            ' Binding to port 0 makes the system choose a free port. The listener is stopped so
            ' that the FTP server can bind the same port.
            Dim L As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            L.Start()
            Dim Port As Integer = CType(L.LocalEndpoint, Net.IPEndPoint).Port
            L.Stop()
            ' pyftpdlib serves Ftp_Dir on loopback with the user and password that are written
            ' into the settings below.
            Dim Server As Process = Process.Start(New ProcessStartInfo("/usr/bin/python3", "-m pyftpdlib -i 127.0.0.1 -p " & Port & " -d " & Ftp_Dir & " -u upd -P pw") With {.UseShellExecute = False})
            Try
                ' Connection attempts are retried up to 50 times, 100 ms apart, about 5 seconds in
                ' all. A refused connection throws SocketException; the first one that succeeds
                ' ends the wait.
                For i As Integer = 1 To 50
                    Try
                        Using C As New Net.Sockets.TcpClient("127.0.0.1", Port)
                        End Using
                        Exit For
                    Catch ex As Net.Sockets.SocketException
                        Threading.Thread.Sleep(100)
                    End Try
                Next
                ' The shipped settings name this machine; the test points them at its own port.
                Mdl_读系统表.Read_sysinfo()
                Assert.StartsWith("ftp://127.0.0.1:", MyVal.Mdl_全局常量.OCEAN_ftp_ftppath)
                Assert.StartsWith("http://127.0.0.1/", ASHX.mdl_ashx.LOA_Str_userlist)
                ' Values are stored through Str_EncryptData, and Read_sysinfo is called again so
                ' that OCEAN_ftp_ftppath and the credentials take the test port.
                Mdl_读系统表.write_sysinfo_simp_para("OCEAN_ftp_ftppath", Mdl_读系统表.Str_EncryptData("ftp://127.0.0.1:" & Port & "/"))
                Mdl_读系统表.write_sysinfo_simp_para("OCEAN_ftp_userID", Mdl_读系统表.Str_EncryptData("upd"))
                Mdl_读系统表.write_sysinfo_simp_para("OCEAN_ftp_ftppw", Mdl_读系统表.Str_EncryptData("pw"))
                Mdl_读系统表.Read_sysinfo()
                ' The download folder and the local version file are moved into Dir, so the update
                ' never writes beside the program.
                MyVal.Mdl_全局常量.OCEAN_ftp_updatepath = IO.Path.Combine(Dir, "update")
                MyVal.Mdl_全局常量.OCEAN_ftp_LocalVerInfoFileName = IO.Path.Combine(Dir, "update_ck.txt")
                Using F As New FrmSet_SoftUpdate
                    F.Show()
                    ' lbmsg's text is passed as the failure message, so a disabled button shows
                    ' why.
                    Assert.True(F.BtnUpdate.Enabled, F.lbmsg.Text)
                    F.BtnUpdate.PerformClick()
                    Assert.Equal("NEW", IO.File.ReadAllText(IO.Path.Combine(Dir, "update", "new.dll")))
                    ' The server now offers exactly the current version with no files. Checking
                    ' again must disable the update and report the up-to-date message.
                    IO.File.WriteAllText(IO.Path.Combine(Ftp_Dir, "update_ck.txt"), FrmSet_SoftUpdate.Cur_Ver.ToString & vbLf)
                    F.BtnCheck.PerformClick()
                    Assert.False(F.BtnUpdate.Enabled)
                    Assert.Equal("当前已是最新版本。", F.lbmsg.Text)
                End Using
            Finally
                ' Finally stops the FTP server even when an assertion above fails.
                Server.Kill()
                Server.WaitForExit()
            End Try
        End Sub

        <Fact>
        Public Sub The_System_Log_Lists_What_Was_Done()
            MyProg.Mdl_公共子程序.Sysrec_Add(Now, "0001", "系统重建")
            Using F As New frmreport_sysrec
                F.Show()
                ' The entry written by Sysrec_Add must appear in the grid's 内容 column.
                Assert.Contains(F.DGV.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells("内容").Value) = "系统重建")
            End Using
        End Sub

        ''' <summary>Product P1 and customer C1; the mini-program's document WX1 (3 pieces, 30) of the kind of the detail rows given, imported as the first window offered.</summary>
        Private Shared Function Wx_Import(Of T As Form)(ByVal ParamArray Mx As String()) As T
            SysVal_read("")
            OC_Curr_Gh_Ckqx_ALL_Flag = True
            LOC_Int_TX_Dsh_auto_refert_minute = 10
            Dim SP As New Class_SP
            SP.SP_Init(SP.Spxx)
            SP.Spxx.Cpbh = "P1" : SP.Spxx.Cpmc = "产品一" : SP.Spxx.Dw = "个" : SP.Spxx.Lb = "配件"
            Assert.True(SP.SP_Add("新增"))
            Dim Kh As New Class_Kh
            Kh.Khxx.Khbh = "C1" : Kh.Khxx.Khmc = "客户一"
            Assert.True(Kh.KH_Add("新增"))
            For Each R As String In Mx
                ' Each Mx string is appended as a values tuple, so it must list 业务类型, 单据编号, 产品编号,
                ' 数量, 单价 and 金额 in that order.
                CNmain.RunSql("insert into 单据待处理导入明细 (业务类型,单据编号,产品编号,数量,单价,金额) values " & R)
            Next
            ' distinct yields one summary row per pair of 业务类型 and 单据编号 in the detail rows. Its
            ' totals are fixed at 3 and 30 whatever the details say, which matches the two-line
            ' callers (1+2 pieces, 10+20).
            CNmain.RunSql("insert into 单据待处理导入汇总 (传入时间,业务类型,单据编号,合计数量,合计金额,日期,单位编号,传入帐号) select distinct '2024-03-05 10:00:00',业务类型,单据编号,3,30,'2024-03-05','C1','wx' from 单据待处理导入明细")
            Using F As New frmreport_wxxcx
                F.Show()
                ' DoEvents runs pending messages so the grid is filled before row 0 is read.
                Application.DoEvents()
                Assert.Equal("WX1", CStr(F.DGV.Rows(0).Cells("单据编号").Value))
                F.DGV.CurrentCell = F.DGV.Rows(0).Cells("单据编号")
                ' btncreat leads to the target window, and Closer answers the selection dialog on
                ' the way.
                F.btncreat.PerformClick()
            End Using
            ' The created window outlives the Using block because it is a different form. Last
            ' throws if no form of type T was opened.
            Return Application.OpenForms.OfType(Of T)().Last()
        End Function

        <Fact>
        Public Sub A_Document_From_The_Mini_Program_Becomes_A_Sales_Order()
            Dim D As frmyw_xsdd = Wx_Import(Of frmyw_xsdd)("('销售单','WX1','P1',3,10,30)")
            Assert.Equal("C1", D.Uc_kh1.GetBh)
            D.CmbJsr.SetGh("0001")
            D.BtnSave.PerformClick()
            D.Close()
            ' After saving, the imported document is a 销售订单 for C1 with quantity 3, and the
            ' pending summary is emptied.
            Assert.Equal(1, Count("select count(*) from 业务单据 where 业务类型='销售订单' and 单位编号='C1' and 合计数量=3"))
            Assert.Equal(0, Count("select count(*) from 单据待处理导入汇总"))
        End Sub

        <Fact>
        Public Sub A_Mini_Program_Line_Of_An_Unknown_Product_Is_Reported_And_The_Rest_Imported()
            Told.Clear()
            ' P2 is never created, so its line is reported with its position, 第2条, while P1's line
            ' is still imported.
            Dim D As frmyw_xsdd = Wx_Import(Of frmyw_xsdd)("('销售单','WX1','P1',1,10,10)", "('销售单','WX1','P2',2,10,20)")
            Assert.Equal("P1", CStr(D.DGV.Rows(0).Cells("产品编号").Value))
            Assert.Contains(Told, Function(t) t.Contains("第2条: P2"))
        End Sub

        <Fact>
        Public Sub A_Mini_Program_Production_Task_Line_Of_An_Unknown_Product_Is_Reported()
            Told.Clear()
            Dim D As frmyw_scrwd = Wx_Import(Of frmyw_scrwd)("('生产任务单','WX1','P1',1,0,0)", "('生产任务单','WX1','P9',2,0,0)")
            Assert.Equal("P1", CStr(D.DGV.Rows(0).Cells("产品编号").Value))
            Assert.Contains(Told, Function(t) t.Contains("第2条: P9"))
            Assert.DoesNotContain(Told, Function(t) t.Contains("导入记录数据失败"))
        End Sub

        ''' <summary>The tables of the older version's data file, each with the columns the import reads.</summary>
        Private Const Old_Tables As String = "产品信息,产品工序单价,产品批次表,产品文档路径表,产品替用关系表,仓库,仓库信息,付款单,供应商信息,入库单,入库单明细,其它收入,出库单,出库单明细,存货调价单,存货调价单明细,客户信息,工序信息,库存动态表,报废单,报废单明细,报损单,报损单明细,收款单,生产任务单,生产任务单明细,盘点单,盘点单明细,类别,组装信息表,费用支出,转仓单,转仓单明细,进货单价,采购合同,采购合同明细,采购订单,采购订单明细,销售单价,销售合同,销售合同明细,销售订单,销售订单明细"
        ''' <summary>
        ''' Every old table is created with this same column list, so any column the import reads
        ''' exists in whichever table it reads.
        ''' </summary>
        Private Const Old_Cols As String = "业务,交货日期,产品名称,产品品牌,产品材质,产品状态,产品简介,产品类别,产品编号,付款期限,付款金额,供应商,供应商email,供应商http,供应商传真,供应商地址,供应商帐号1,供应商帐号2,供应商帐号3,供应商帐号4,供应商开户行1,供应商开户行2,供应商开户行3,供应商开户行4,供应商手机,供应商电话,供应商税号,供应商类别,供应商编号,供应商联系人,供应商邮编,停用,其它约定事项,出库数量,出货仓库,出货日期,到货日期,制单人,加权平均价,单价,单位,单位2,单位2_换算,单位名称,单位类型,单位编号,单品重量,单据号,单据类别,单据编号,原加权价,发货仓库,可领量,合计数量,合计金额,名称,图片路径,在线状态,备注,存放仓库,实际到货日期,客户,客户email,客户http,客户传真,客户地址,客户帐号1,客户帐号2,客户帐号3,客户帐号4,客户开户行1,客户开户行2,客户开户行3,客户开户行4,客户手机,客户电话,客户税号,客户类别,客户编号,客户联系人,客户邮编,工序名称,工序编号,已入库数量,已出库数量,序号,库存上限,库存下限,库存量,总付款,总收款,总金额,成品编号,批次,折扣率,报废仓库,报损仓库,报损量,摘要,收入类别,收款金额,收货仓库,数量,新加权价,日期,明细订单单据编号,最后进货价,欠款上限,欠款期限,欠缺量,状态,状态2,生产任务单据编号,盘点仓库,盘点前数量,盘点前金额,盘点盈亏,盘点盈亏金额,签订地点,类别,类别层次,类别编号,系统单据号,组装,组装产品编号,组装数量,经办人,经手人,结算方式,编号,要求到货日期,规格型号,调价金额,货架号,费用类别,路径,车间名称,进货价,退货,金额,销售价,需方,需求量,项目,仓库"

        ''' <summary>Imports an older version's data file: a product P1 with 5 in 主仓库, a customer C1, and the rows Sql adds.</summary>
        Private Sub Import_Old(ByVal ParamArray Sql As String())
            ' kcgldb.mdb is written as an empty file in Dir before MyDB opens it.
            Dim Old As String = IO.Path.Combine(Dir, "kcgldb.mdb")
            IO.File.WriteAllBytes(Old, New Byte() {})
            Dim Db As New MyDB
            Db.OpenDb("access", Old, "admin", Mdb_Pass, "")
            For Each T As String In Old_Tables.Split(","c)
                ' Replace turns "a,b" into "a],[b", and the outer brackets complete it as
                ' "[a],[b]". Each table also gets a counter key named id.
                Db.RunSql("create table [" & T & "] (id counter primary key, [" & Old_Cols.Replace(",", "],[") & "])")
            Next
            Db.RunSql("insert into 类别 (项目,类别编号,类别,类别层次) values ('产品','01','配件',1),('客户','01','批发',1)")
            Db.RunSql("insert into 仓库信息 (仓库) values ('主仓库')")
            Db.RunSql("insert into 产品信息 (产品编号,产品名称,类别,单位) values ('P1','产品一','01','个')")
            Db.RunSql("insert into 仓库 (产品编号,仓库,数量) values ('P1','主仓库',5)")
            Db.RunSql("insert into 客户信息 (客户编号,客户,类别) values ('C1','客户一','01')")
            For Each S As String In Sql
                Db.RunSql(S)
            Next
            ' The old file is closed before the import window opens it.
            Db.Close()
            Using F As New FrmSet_In_old_mdb
                F.Show()
                F.optmdb.Checked = True
                F.TxtDbPath.Text = Old
                F.btnStartIn.PerformClick()
            End Using
        End Sub

        <Fact>
        Public Sub The_Data_Of_The_Older_Version_Is_Imported()
            Import_Old()
            ' The old 类别 code '01' is expected to come across as the category name '配件', looked up
            ' from the 类别 rows inserted above.
            Assert.Equal(1, Count("select count(*) from 产品信息 where 产品编号='P1' and 类别='配件'"))
            Assert.Equal(1, Count("select count(*) from 仓库 where 产品编号='P1' and 仓库='主仓库' and 数量=5"))
            Assert.Equal(1, Count("select count(*) from 客户信息 where 客户编号='C1' and 类别='批发'"))
        End Sub

        <Fact>
        Public Sub A_Borrow_In_Receipt_Of_The_Older_Version_Is_Imported_With_Its_Lines()
            Import_Old("insert into 入库单 (单据编号,单据类别,状态,供应商编号,退货,日期,存放仓库,合计数量,合计金额) values ('1','借入单','','S1','','2024-03-05','主仓库',2,20)",
                       "insert into 入库单明细 (单据编号,产品编号,数量,单价,金额) values ('1','P1',2,10,20)")
            ' Old receipt '1' of the kind 借入单 is expected as the 借入 document JR1, with its line
            ' attached.
            Assert.Equal(1, Count("select count(*) from 业务单据 where 业务类型='借入' and 单据编号='JR1'"))
            Assert.Equal(1, Count("select count(*) from 业务单据明细 where 业务类型='借入' and 单据编号='JR1' and 产品编号='P1' and 数量=2"))
        End Sub

        <Fact>
        Public Sub Payments_Of_The_Older_Version_Without_A_Note_Are_Imported()
            Import_Old("insert into 收款单 (单据编号,客户编号,收款金额,结算方式,日期) values ('1','C1',30,'现金','2024-03-05')",
                       "insert into 付款单 (单据编号,供应商编号,付款金额,结算方式,日期) values ('1','S1',50,'现金','2024-03-05')")
            ' Both old payment kinds land in the one table 收付款单: the receipt as SK1 and the
            ' payment as FK1, even though 备注 was left unset.
            Assert.Equal(1, Count("select count(*) from 收付款单 where 单据编号='SK1'"))
            Assert.Equal(1, Count("select count(*) from 收付款单 where 单据编号='FK1'"))
        End Sub

        <Fact>
        Public Sub A_Backup_Holds_Both_Data_Files_As_They_Were()
            ' kcsys.mdb is copied from the folder of the assembly that holds frmset, and the
            ' globals point at the copy, so the backup reads only files in Dir.
            IO.File.Copy(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(frmset).Assembly.Location), "kcsys.mdb"), IO.Path.Combine(Dir, "kcsys.mdb"))
            Sys_Mdb_PathFilename = IO.Path.Combine(Dir, "kcsys.mdb")
            LOC_Str_dbpath = Dir
            LOC_Str_bak_mode = "覆盖"
            ' The marker entry is written before the backup. Finding it in the backup's 系统日志 shows
            ' that the backup holds the data as it stood at that moment.
            MyProg.Mdl_公共子程序.Sysrec_Add(Now, "0001", "备份前")
            Assert.True(Mdb_Bak.mdb_bak.Bak_Db(IO.Path.Combine(Dir, "bak")))
            Dim Bak As New MyDB
            Bak.OpenDb("access", IO.Path.Combine(Dir, "bak", Main_Bak_FileName), "", Mdb_Pass, "")
            Assert.Equal(1, CInt(Bak.GetOneData("select count(*) from [系统日志] where 内容='备份前'")))
            Bak.Close()
            ' The second data file's backup only has to exist; its contents are not checked.
            Assert.True(IO.File.Exists(IO.Path.Combine(Dir, "bak", Sys_Bak_FileName)))
        End Sub

    End Class
End Namespace
