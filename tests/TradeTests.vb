Imports lanrinia
Imports lanrinia.MyRunTimes
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单

Namespace lanrinia.Tests

    ''' <summary>
    ''' Purchase and sales documents saved through their own windows (the save button, the save-type
    ''' dialog answered 正式单), on a fresh copy of the program's empty data file with two products,
    ''' a supplier, a customer and an operator.
    ''' </summary>
    Public Class TradeTests
        Implements IDisposable

        ''' <summary>
        ''' The temporary folder made by Fresh_Data for this instance. xUnit builds a new instance
        ''' for each test, so every test opens its own copy of the empty data file.
        ''' </summary>
        Private ReadOnly Dir As String
        ''' <summary>
        ''' A Windows Forms timer ticks on the UI thread through whatever message loop is running,
        ''' including a modal dialog's loop. That lets it answer a dialog opened inside a
        ''' synchronous PerformClick that would otherwise block the test.
        ''' </summary>
        Private ReadOnly Closer As New Timer With {.Interval = 200}
        ''' <summary>
        ''' Chooses which button Closer presses on the save-type dialog. Tests set it to True before
        ''' a save and back to False after it. Being an instance field, it starts False in every
        ''' test.
        ''' </summary>
        Private Pending As Boolean
        ''' <summary>
        ''' Counts the modal forms Closer closed. A test resets it to 0 just before the step it
        ''' watches.
        ''' </summary>
        Private Boxes As Integer = 0

        ''' <summary>
        ''' The steps run in a fixed order: start the watchers, open the data, set the operator
        ''' globals, then add the data the tests use.
        ''' </summary>
        Public Sub New()

            ' Guard starts one background watcher per process, which closes any modal form still
            ' open after 8 seconds. Closer handles dialogs within 200 ms, so the watcher only
            ' catches what Closer misses.
            TestUi.Guard()
            Dir = TestUi.Fresh_Data("trade")
            ' 主仓库 is the only warehouse. Every window below picks it, and Kcsl reads stock from
            ' it.
            SysVal_Ck_Info = New String() {"主仓库"}
            OC_Curr_Gh_Ckqx_ALL_Flag = True
            OC_Curr_Gh_Qx = MyYgxx.Mdl_相关函数_员工.Get_ALL_Qx_List()
            ' The save-type dialog is answered 正式单 (save and approve), or 待审核 while Pending; other
            ' dialogs are closed and counted.
            AddHandler Closer.Tick, Sub()
                                        ' Application.OpenForms is enumerated directly, so each
                                        ' branch leaves the loop with Exit For right after it
                                        ' acts. This means at most one form is handled per tick.
                                        For Each f As Form In Application.OpenForms
                                            If TypeOf f Is Frmdjsavetype_select Then
                                                ' The save-type dialog is checked before the Modal
                                                ' test, so it is answered rather than closed and
                                                ' counted. The two-argument If returns one of the
                                                ' two buttons, and Call runs PerformClick on it.
                                                With CType(f, Frmdjsavetype_select) : Call If(Pending, .btnyd, .Btnzs).PerformClick() : End With : Exit For
                                            End If
                                            ' Any other modal form is closed unanswered and
                                            ' counted in Boxes.
                                            If f.Modal Then Boxes += 1 : f.Close() : Exit For
                                        Next
                                    End Sub
            ' From here on, any modal form raised during the setup below is handled as well.
            Closer.Start()
            ' Creates two products, P1 and P2. SP_Init resets Spxx before the fields are filled.
            ' If any add fails, the constructor throws and every test in the class fails.
            For Each Bh As String In New String() {"P1", "P2"}
                Dim SP As New Class_SP
                SP.SP_Init(SP.Spxx)
                SP.Spxx.Cpbh = Bh : SP.Spxx.Cpmc = "产品" & Bh : SP.Spxx.Dw = "个" : SP.Spxx.Lb = "配件"
                Assert.True(SP.SP_Add("新增"))
            Next
            ' Opening stock for the sales tests, entered while the books are still open.
            Assert.True(New Class_SP().SP_Set_QCSL("P2", "主仓库", 10, True))
            ' Written after the opening stock. P2 therefore starts every test at 10, and P1 starts
            ' at 0.
            write_sysinfo_simp_para("期初建帐", "0")
            Dim Gys As New Class_GYS
            Gys.Gysxx.gysbh = "S1" : Gys.Gysxx.gysmc = "供应商一"
            Assert.True(Gys.Gys_Add("新增"))
            Dim Kh As New Class_Kh
            Kh.Khxx.Khbh = "C1" : Kh.Khxx.Khmc = "客户一"
            Assert.True(Kh.KH_Add("新增"))
            ' Inserts the operator T01 directly with an empty group and password and 有效 True. Each
            ' window's CmbJsr.SetGh("T01") selects this operator.
            MyYgxx.Mdl_相关函数_员工.Yg_Exec("insert into 员工信息 (工号,姓名,用户组,密码,有效) values (?,?,?,?,?)", "T01", "张三", "", "", True)
            ' The lists the windows fill their combos from, as the main window reads them at start.
            Mdl_填充.SysVal_read()
        End Sub

        ''' <summary>
        ''' Forms are closed while Closer still runs, so a dialog raised by a closing window is
        ''' answered. The database is closed last, once no window uses it.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose

            TestUi.Close_Forms()
            Closer.Stop()
            CNmain.Close()
        End Sub

        ''' <summary>Two lines as the import windows hand them to a document.</summary>
        Private Shared Function Lines(ByVal Sl1 As Decimal, ByVal Dj1 As Decimal, ByVal Sl2 As Decimal, ByVal Dj2 As Decimal) As Class_MyInData
            Dim D As New Class_MyInData
            D.IN_spbh = New String() {"P1", "P2"}
            D.IN_SL = New Decimal() {Sl1, Sl2}
            D.IN_DJ = New Decimal() {Dj1, Dj2}
            D.IN_ZK = New Decimal() {1, 1}
            D.IN_SuiLi = New Decimal() {0, 0}
            D.IN_Rec_num = 1
            ' Assigning an array copies only the reference, so IN_Sou_Text and IN_spbh are the
            ' same array.
            D.IN_Sou_Text = D.IN_spbh
            Return D
        End Function

        ''' <summary>
        ''' The one-line form of Lines, for a single product given by code.
        ''' </summary>
        Private Shared Function Line1(ByVal Cpbh As String, ByVal Sl As Decimal, ByVal Dj As Decimal) As Class_MyInData
            Dim D As New Class_MyInData
            D.IN_spbh = New String() {Cpbh}
            D.IN_SL = New Decimal() {Sl}
            D.IN_DJ = New Decimal() {Dj}
            D.IN_ZK = New Decimal() {1}
            D.IN_SuiLi = New Decimal() {0}
            D.IN_Rec_num = 0
            D.IN_Sou_Text = D.IN_spbh
            Return D
        End Function

        ''' <summary>
        ''' Stock of a product in 主仓库, read from the database after each save.
        ''' </summary>
        Private Shared Function Kcsl(ByVal Cpbh As String) As Decimal
            Return New Class_SP().Get_SP_KCSL(Cpbh, "主仓库", 0)
        End Function

        ''' <summary>A purchase receipt (or return) window with two lines; returns the number it saves under.</summary>
        Private Shared Function Save_Cgrkd(ByVal Th As Boolean, ByVal Gysbh As String, ByVal D As Class_MyInData) As String
            ' Th is set before the work state and before Show. Both purchase receipts and returns
            ' go through this one window.
            Dim F As New frmyw_cgrkd(True)
            F.Dj_TH_Flag = Th
            Assert.True(F.Set_Window_Work_State(""))
            F.Show()
            F.Uc_Gys1.SetBh(Gysbh)
            F.cmbck.Text = "主仓库"
            F.CmbJsr.SetGh("T01")
            F.导入增加行(0, D, False)
            ' The number is read before saving because the window is closed straight after. When a
            ' save is refused, the number still comes back, so the caller can check that nothing
            ' is stored under it.
            Dim Djbh As String = F.TxtDjbh.Text
            ' PerformClick runs synchronously. The save-type dialog opens modally inside this
            ' call, and Closer's tick answers it.
            F.BtnSave.PerformClick()
            F.Close()
            Return Djbh
        End Function

        <Fact>
        Public Sub Purchase_Receipt_Raises_Stock_And_Payable_And_Return_Lowers_Them()
            Dim Gys As New Class_GYS
            Dim Djbh As String = Save_Cgrkd(False, "S1", Lines(2, 10, 3, 20))
            Assert.True(Ywdj_Read_State(Djbh, "采购入库单", "已审核"))
            Assert.Equal(2D, Kcsl("P1"))
            Assert.Equal(13D, Kcsl("P2"))
            Assert.Equal(80D, Gys.Get_Gys_Yfk("S1"))

            Save_Cgrkd(True, "S1", Line1("P1", 1, 10))
            Assert.Equal(1D, Kcsl("P1"))
            Assert.Equal(70D, Gys.Get_Gys_Yfk("S1"))
        End Sub

        <Fact>
        Public Sub Purchase_Receipt_Without_Supplier_Is_Refused()
            ' With no supplier the save is refused. No document exists under the number, and P1
            ' keeps its opening 0.
            Dim Djbh As String = Save_Cgrkd(False, "", Lines(2, 10, 3, 20))
            Assert.False(Ywdj_Check_Djbh_Exist(Djbh, "采购入库单"))
            Assert.Equal(0D, Kcsl("P1"))
        End Sub

        <Fact>
        Public Sub Purchase_Order_Is_Saved_Loaded_And_Its_Receipt_Counts_On_It()
            ' The order holds 4 + 6 = 10 units. Converting the label through CDec makes the check
            ' independent of the label's formatting.
            Dim Djbh As String = Save_New(New frmyw_cgdd(True), "S1", Lines(4, 5, 6, 7))
            Assert.True(Ywdj_Read_State(Djbh, "采购订单", "已审核"))

            ' The order opened again exports its lines into a receipt, which is saved and approved.
            Dim G As New frmyw_cgdd(True)
            Assert.True(G.Set_Window_Work_State("查看"))
            G.Show()
            Assert.True(G.Load_Dj(Djbh, False))
            Assert.Equal("10.00", CDec(G.LBhjsl.Text).ToString("0.00"))
            G.导出生成采购入库单ToolStripMenuItem.PerformClick()
            ' The receipt that the export just opened is taken as the last frmyw_cgrkd in
            ' OpenForms. It carries the order's lines, so saving it raises P1 from 0 to 4.
            Dim R As frmyw_cgrkd = Application.OpenForms.OfType(Of frmyw_cgrkd)().Last()
            R.cmbck.Text = "主仓库"
            R.CmbJsr.SetGh("T01")
            R.BtnSave.PerformClick()
            R.Close()
            Assert.Equal(4D, Kcsl("P1"))

            Assert.True(G.Load_Dj(Djbh, False))
            Assert.Equal(4D, CDec(G.DGV.Rows(0).Cells("已采购入库数").Value))
            Assert.True(G.Dj_ZF(Djbh))
            Assert.True(Ywdj_Read_State(Djbh, "采购订单", "作废"))
            G.Close()
        End Sub

        ''' <summary>A sales delivery (or return) window with the given lines; returns its number.</summary>
        Private Shared Function Save_Xsckd(ByVal Th As Boolean, ByVal Khbh As String, ByVal D As Class_MyInData) As String
            ' The sales counterpart of Save_Cgrkd, in the same order of steps.
            Dim F As New frmyw_xsckd(True)
            F.Dj_TH_Flag = Th
            Assert.True(F.Set_Window_Work_State(""))
            F.Show()
            F.Uc_kh1.SetBh(Khbh)
            F.cmbck.Text = "主仓库"
            F.CmbJsr.SetGh("T01")
            F.导入增加行(0, D, False)
            Dim Djbh As String = F.TxtDjbh.Text
            F.BtnSave.PerformClick()
            F.Close()
            Return Djbh
        End Function

        <Fact>
        Public Sub Sales_Delivery_Lowers_Stock_And_Raises_Receivable_And_Return_Undoes_It()
            Dim Kh As New Class_Kh
            Dim Djbh As String = Save_Xsckd(False, "C1", Line1("P2", 4, 25))
            Assert.True(Ywdj_Read_State(Djbh, "销售出库单", "已审核"))
            Assert.Equal(6D, Kcsl("P2"))
            Assert.Equal(100D, Kh.Get_kh_Ysk("C1"))

            Save_Xsckd(True, "C1", Line1("P2", 4, 25))
            Assert.Equal(10D, Kcsl("P2"))
            Assert.Equal(0D, Kh.Get_kh_Ysk("C1"))
        End Sub

        <Fact>
        Public Sub Serials_Cleared_From_A_Delivery_Line_Are_Removed_On_Save()
            Dim SP As New Class_SP
            ' Saving with Nothing for delivery D1 removes the serials saved earlier under that
            ' delivery and product.
            Assert.True(SP.Xlh_Sale_save("P2", "D1", New String() {"X1", "X2"}))
            Assert.True(SP.Xlh_Check_Exist("", "P2", "X1"))
            Assert.True(SP.Xlh_Sale_save("P2", "D1", Nothing))
            Assert.False(SP.Xlh_Check_Exist("", "P2", "X1"))
        End Sub

        <Fact>
        Public Sub Sales_Delivery_Without_Customer_Is_Refused()
            ' With no customer the save is refused, and P2 keeps its opening 10.
            Dim Djbh As String = Save_Xsckd(False, "", Line1("P2", 4, 25))
            Assert.False(Ywdj_Check_Djbh_Exist(Djbh, "销售出库单"))
            Assert.Equal(10D, Kcsl("P2"))
        End Sub

        ''' <summary>A new document of window F for unit Dw with lines D, saved through its save button; returns its number.</summary>
        ''' <summary>F opens as a new document of Dw, handled by T01, holding the lines D.</summary>
        Private Shared Sub Open_New(ByVal F As Form, ByVal Dw As String, ByVal D As Class_MyInData)
            ' C searches F's whole control tree by name and gives Nothing when the name is absent.
            ' Because CallByName binds late, one helper serves every document window.
            Dim C = Function(Name As String) F.Controls.Find(Name, True).FirstOrDefault()
            Assert.True(CallByName(F, "Set_Window_Work_State", CallType.Method, "新增"))
            F.Show()
            ' The two-argument If takes the supplier picker when F has one and the customer picker
            ' otherwise. Dw is the supplier or customer number.
            CallByName(If(C("Uc_Gys1"), C("Uc_kh1")), "SetBh", CallType.Method, Dw)
            CallByName(C("CmbJsr"), "SetGh", CallType.Method, "T01")
            CallByName(F, "导入增加行", CallType.Method, 0, D, False)
        End Sub

        ''' <summary>F opens as Open_New does, takes Edit where given, is saved and closed; returns its 单据编号.</summary>
        Private Shared Function Save_New(ByVal F As Form, ByVal Dw As String, ByVal D As Class_MyInData, Optional ByVal Edit As Action = Nothing) As String
            ' Edit runs after the lines are in place and before the number is read and the
            ' document saved. This is where a test changes the grid.
            Dim C = Function(Name As String) F.Controls.Find(Name, True).FirstOrDefault()
            Open_New(F, Dw, D)
            If Edit IsNot Nothing Then Edit()
            Dim Djbh As String = C("TxtDjbh").Text
            CType(C("BtnSave"), Button).PerformClick()
            F.Close()
            Return Djbh
        End Function

        ''' <summary>The saved document is approved, opens again with its quantity total Hjsl, and is voided.</summary>
        Private Shared Sub Found_And_Voided(ByVal Djbh As String, ByVal Ywlx As String, ByVal Hjsl As Decimal)
            Assert.True(Ywdj_Read_State(Djbh, Ywlx, "已审核"))
            ' Ywdj_Look_DJ returns the window showing the saved document. Its LBhjsl label must
            ' equal Hjsl, the sum of the line quantities.
            Dim G As Form = Ywdj_Look_DJ(Djbh, Ywlx)
            Assert.Equal(Hjsl, CDec(G.Controls.Find("LBhjsl", True)(0).Text))
            Assert.True(CallByName(G, "Dj_ZF", CallType.Method, Djbh))
            Assert.True(Ywdj_Read_State(Djbh, Ywlx, "作废"))
            G.Close()
        End Sub

        <Fact>
        Public Sub Purchase_Inquiry_Is_Saved_Found_And_Voided()
            ' Lines(4, 5, 6, 7) holds 4 + 6 = 10 units. The same total is expected for each
            ' document type below.
            Found_And_Voided(Save_New(New frmyw_cgxj(True), "S1", Lines(4, 5, 6, 7)), "采购询价", 10)
        End Sub

        <Fact>
        Public Sub Purchase_Contract_Is_Saved_Found_And_Voided()
            Found_And_Voided(Save_New(New frmyw_cght(True), "S1", Lines(4, 5, 6, 7)), "采购合同", 10)
        End Sub

        <Fact>
        Public Sub Purchase_Arrival_Imported_From_An_Order_Is_Saved_Found_And_Voided()
            Dim D As New Class_MyInData
            ' The arrival takes its lines from the saved order through InData_From_Djbh, so it
            ' carries the order's 10 units.
            Assert.True(D.InData_From_Djbh("采购到货单", "采购订单", Save_New(New frmyw_cgdd(True), "S1", Lines(4, 5, 6, 7))))
            Found_And_Voided(Save_New(New frmyw_cgdhd(True), "S1", D), "采购到货单", 10)
        End Sub

        <Fact>
        Public Sub Purchase_Arrival_Whose_Approval_Fails_Stays_Pending_And_Leaves_The_Order_Untouched()
            Dim Dd As String = Save_New(New frmyw_cgdd(True), "S1", Line1("P1", 4, 5))
            ' The second line names a product the order lacks, so approving the arrival fails there.
            Dim D As Class_MyInData = Lines(4, 5, 6, 7)
            ' These fields tie the arrival's lines to the order Dd, which holds only P1 4×5.
            D.IN_Read_ywlx = "采购订单" : D.IN_Ret_Djbh = Dd : D.IN_Pd_Qsl = New Decimal() {0, 0}
            Dim Old As Integer = Mdl_全局变量.LOA_Int_ywdj_SH_Check_DD_State
            ' The module-wide setting is changed only for this test. Finally restores it even when
            ' an assertion fails, because later tests read it.
            Mdl_全局变量.LOA_Int_ywdj_SH_Check_DD_State = 0
            Try
                Dim Djbh As String = Save_New(New frmyw_cgdhd(True), "S1", D)
                Assert.True(Ywdj_Check_Djbh_Exist(Djbh, "采购到货单"))
                Assert.False(Ywdj_Read_State(Djbh, "采购到货单", "已审核"))
                ' The order's 盘点前数量 for P1 is still 0, so the failed approval wrote nothing back
                ' to the order.
                Assert.Equal(0D, Get_Dj_cpsl("采购订单", Dd, "P1", "盘点前数量"))
            Finally
                Mdl_全局变量.LOA_Int_ywdj_SH_Check_DD_State = Old
            End Try
        End Sub

        <Fact>
        Public Sub Pending_Purchase_Arrival_Saved_Under_A_New_Number_Leaves_No_Copy_Under_The_Old_One()
            ' Pending stays True across both saves. The original save and the renumbered one are
            ' therefore both stored as 待审核.
            Pending = True
            Dim Djbh As String = Save_New(New frmyw_cgdhd(True), "S1", Lines(4, 5, 6, 7))
            Dim G As New frmyw_cgdhd(True)
            Assert.True(G.Set_Window_Work_State("更改待审核单"))
            G.Show()
            Assert.True(G.Load_Dj(Djbh, False))
            ' Renumbering a pending document in 更改待审核单 state must move it. Afterwards it exists
            ' only under the new number.
            G.TxtDjbh.Text = Djbh & "B"
            G.BtnSave.PerformClick()
            G.Close()
            Pending = False
            Assert.True(Ywdj_Check_Djbh_Exist(Djbh & "B", "采购到货单"))
            Assert.False(Ywdj_Check_Djbh_Exist(Djbh, "采购到货单"))
        End Sub

        <Fact>
        Public Sub Purchase_Inspection_Imported_From_An_Arrival_Is_Saved_Found_And_Voided()
            Dim D As New Class_MyInData
            ' The inspection is built from a saved arrival, the same way the arrival was built
            ' from an order.
            Assert.True(D.InData_From_Djbh("采购验收", "采购到货单", Save_New(New frmyw_cgdhd(True), "S1", Lines(4, 5, 6, 7))))
            Found_And_Voided(Save_New(New frmyw_cgys(True), "S1", D), "采购验收", 10)
        End Sub

        <Fact>
        Public Sub Sales_Quotation_Is_Saved_Found_And_Voided()
            Found_And_Voided(Save_New(New frmyw_xsbj(True), "C1", Lines(4, 5, 6, 7)), "销售报价", 10)
        End Sub

        <Fact>
        Public Sub Sales_Contract_Is_Saved_Found_And_Voided()
            Found_And_Voided(Save_New(New frmyw_xsht(True), "C1", Lines(4, 5, 6, 7)), "销售合同", 10)
        End Sub

        <Fact>
        Public Sub Sales_Order_Is_Saved_Found_And_Turned_Into_A_Delivery()
            Dim Djbh As String = Save_New(New frmyw_xsdd(True), "C1", Lines(1, 5, 3, 7))
            Dim G As frmyw_xsdd = Ywdj_Look_DJ(Djbh, "销售订单")
            Assert.Equal(4D, CDec(G.LBhjsl.Text))
            G.btncreat_xsckd.PerformClick()
            Dim R As frmyw_xsckd = Application.OpenForms.OfType(Of frmyw_xsckd)().Last()
            Assert.Equal("C1", R.Uc_kh1.GetBh())
            R.cmbck.Text = "主仓库"
            R.CmbJsr.SetGh("T01")
            R.BtnSave.PerformClick()
            R.Close()
            Assert.Equal(7D, Kcsl("P2"))
            Assert.True(G.Dj_ZF(Djbh))
            G.Close()
        End Sub

        <Fact>
        Public Sub Sales_Order_Line_Deleted_Before_Saving_Is_Not_Saved()
            ' F is created here so the Edit lambda can reach its grid. Deleting row 0, which is P1
            ' with quantity 1, leaves 3 units.
            Dim F As New frmyw_xsdd(True)
            Found_And_Voided(Save_New(F, "C1", Lines(1, 5, 3, 7), Sub()
                                                                    F.DGV.CurrentCell = F.DGV.Rows(0).Cells("产品编号")
                                                                    F.删除选中行ToolStripMenuItem.PerformClick()
                                                                End Sub), "销售订单", 3)
        End Sub

        <Fact>
        Public Sub Sales_Order_Delivery_Date_Typed_With_A_Time_Keeps_Its_Day()
            Dim F As New frmyw_xsdd(True)
            Open_New(F, "C1", Lines(1, 5, 3, 7))
            F.DGV.CurrentCell = F.DGV.Rows(0).Cells("要求到货日期")
            ' The typed text goes through the grid's editing control. The cell then keeps only the
            ' day, as text.
            F.DGV.BeginEdit(True)
            F.DGV.EditingControl.Text = "2024-05-01 10:00"
            F.DGV.EndEdit()
            Assert.Equal("2024-05-01", F.DGV.Rows(0).Cells("要求到货日期").Value)
            F.Close()
        End Sub

        <Fact>
        Public Sub Purchase_Order_Line_Moves_Up_Without_An_Error_Box()
            Dim F As New frmyw_cgdd(True)
            Open_New(F, "S1", Lines(4, 5, 6, 7))
            F.DGV.CurrentCell = F.DGV.Rows(1).Cells("数量")
            ' Boxes is reset just before the move, so only forms raised by the move are counted.
            ' DoEvents lets queued messages and a due Closer tick run before the checks.
            Boxes = 0
            F.上移ToolStripMenuItem.PerformClick()
            Application.DoEvents()
            Assert.Equal("P2", F.DGV.Rows(0).Cells("产品编号").Value)
            Assert.Equal("P1", F.DGV.Rows(1).Cells("产品编号").Value)
            ' The current cell follows the moved row from index 1 to index 0.
            Assert.Equal(0, F.DGV.CurrentCell.RowIndex)
            Assert.Equal(0, Boxes)
            F.Close()
        End Sub

        <Fact>
        Public Sub Pending_Purchase_Order_Opens_Again_And_Takes_A_New_Quantity()
            Pending = True
            Dim Djbh As String = Save_New(New frmyw_cgdd(True), "S1", Lines(4, 5, 6, 7))
            Pending = False
            Dim G As New frmyw_cgdd(True)
            Assert.True(G.Set_Window_Work_State("更改待审核单"))
            G.Show()
            Assert.True(G.Load_Dj(Djbh, False))
            G.DGV.CurrentCell = G.DGV.Rows(0).Cells("数量")
            G.DGV.BeginEdit(True)
            ' Row 0 goes from 4 to 9, so the total becomes 9 + 6 = 15. This save runs with Pending
            ' False, so it is answered 正式单, and Found_And_Voided then finds the order 已审核.
            G.DGV.EditingControl.Text = "9"
            G.DGV.EndEdit()
            G.BtnSave.PerformClick()
            G.Close()
            Found_And_Voided(Djbh, "采购订单", 15)
        End Sub

        <Fact>
        Public Sub Sales_Delivery_Over_The_Stock_Is_Refused_When_The_Setting_Says_So()
            Dim Old As Integer = Mdl_全局变量.LOA_Int_xskcbztx
            ' With the setting at 3, a delivery of 11 of P2 against a stock of 10 is refused, and
            ' stock stays at 10.
            Mdl_全局变量.LOA_Int_xskcbztx = 3
            Try
                Dim Djbh As String = Save_Xsckd(False, "C1", Line1("P2", 11, 25))
                Assert.False(Ywdj_Check_Djbh_Exist(Djbh, "销售出库单"))
                Assert.Equal(10D, Kcsl("P2"))
            Finally
                Mdl_全局变量.LOA_Int_xskcbztx = Old
            End Try
        End Sub

        <Fact>
        Public Sub Sales_Delivery_Whose_Approval_Is_Refused_Leaves_Later_Entries_Kept()
            Pending = True
            ' Saved as 待审核, the 11-unit delivery leaves stock at 10. Approving it under setting 3
            ' therefore fails.
            Dim Djbh As String = Save_Xsckd(False, "C1", Line1("P2", 11, 25))
            Pending = False
            Dim Old As Integer = Mdl_全局变量.LOA_Int_xskcbztx
            Mdl_全局变量.LOA_Int_xskcbztx = 3
            Try
                Assert.False(New frmyw_xsckd(True).DJ_SH(Djbh, False, True, True))
            Finally
                Mdl_全局变量.LOA_Int_xskcbztx = Old
            End Try
            ' A customer added next must survive the following save, which opens its own transaction.
            Dim Kh As New Class_Kh
            Kh.Khxx.Khbh = "C2" : Kh.Khxx.Khmc = "客户二"
            Assert.True(Kh.KH_Add("新增"))
            ' This delivery of 1 unit is saved after the failed approval. The check that follows
            ' shows the save left C2 in place.
            Save_Xsckd(False, "C1", Line1("P2", 1, 25))
            Assert.Equal("客户二", Kh.Get_kh_Mc("C2"))
        End Sub

        <Fact>
        Public Sub Agreement_Template_Is_Saved_And_Handed_To_A_Contract()
            ' Using disposes each window. The template saved by the first window must appear in
            ' the second window's list.
            Using F As New frmhtfb_find
                F.Show()
                F.BtnAdd.PerformClick()
                F.txtmc.Text = "标准条款"
                F.txtnr.Text = "一、质量按国家标准。"
                F.BtnSave.PerformClick()
            End Using
            Using F As New frmhtfb_find
                ' The select button is made visible before Show. Picking the template by name then
                ' sets DialogResult to OK, and Ret_Bz returns the text that was saved.
                F.BtnSelect.Visible = True
                F.Show()
                F.lstfb.SelectedIndex = F.lstfb.Items.IndexOf("标准条款")
                F.BtnSelect.PerformClick()
                Assert.Equal(DialogResult.OK, F.DialogResult)
                Assert.Equal("一、质量按国家标准。", F.Ret_Bz())
            End Using
        End Sub
    End Class

End Namespace
