Imports lanrinia
Imports lanrinia.MyRunTimes
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单

Namespace lanrinia.Tests

    ''' <summary>
    ''' Money, opening balances, closing and wages through their own windows, on a fresh copy of the
    ''' program's empty data file with two products, a customer, a supplier and an operator; message
    ''' boxes are answered Yes (or OK), the save-type dialog 正式单, other dialogs closed.
    ''' </summary>
    Public Class MoneyTests
        Implements IDisposable

        ''' <summary>
        ''' Folder of this test's own copy of the data file, as returned by TestUi.Fresh_Data.
        ''' </summary>
        Private ReadOnly Dir As String
        ''' <summary>
        ''' A Windows Forms timer ticks on the UI thread. A modal dialog's message loop keeps it
        ''' ticking, so Answer_Dialogs can answer dialogs opened by a PerformClick that would
        ''' otherwise block the test.
        ''' </summary>
        Private ReadOnly Closer As New Timer With {.Interval = 200}

        ''' <summary>
        ''' Order matters: the operator globals and the dialog timer are set before any record is
        ''' added. The products, supplier, customer and operator come next, and the cached system
        ''' values are reloaded last.
        ''' </summary>
        Public Sub New()

            TestUi.Guard()
            Dir = TestUi.Fresh_Data("money")
            SysVal_Ck_Info = New String() {"主仓库"}
            OC_Curr_Gh = "T01"
            OC_Curr_Gh_Ckqx_ALL_Flag = True
            ' Gives the current operator the rights of the 管理员 user group, so no window refuses an
            ' action for lack of rights.
            OC_Curr_Gh_Qx = MyYgxx.Mdl_相关函数_员工.Get_QX_From_usergroupName("管理员")
            AddHandler Closer.Tick, AddressOf Answer_Dialogs
            ' Started before the records are added, so any message raised while adding them is
            ' answered too.
            Closer.Start()
            For Each Bh As String In New String() {"P1", "P2"}
                Dim SP As New Class_SP
                SP.SP_Init(SP.Spxx)
                SP.Spxx.Cpbh = Bh : SP.Spxx.Cpmc = "产品" & Bh : SP.Spxx.Dw = "个" : SP.Spxx.Lb = "配件"
                ' SP_Add returns False on failure, and the assert then stops the test before any
                ' window is opened.
                Assert.True(SP.SP_Add("新增"))
            Next
            Dim Gys As New Class_GYS
            Gys.Gysxx.gysbh = "S1" : Gys.Gysxx.gysmc = "供应商一"
            Assert.True(Gys.Gys_Add("新增"))
            Dim Kh As New Class_Kh
            Kh.Khxx.Khbh = "C1" : Kh.Khxx.Khmc = "客户一"
            Assert.True(Kh.KH_Add("新增"))
            ' T01 is written straight into 员工信息 with positional parameters and 有效 True, so the
            ' windows can take it as the handling operator.
            MyYgxx.Mdl_相关函数_员工.Yg_Exec("insert into 员工信息 (工号,姓名,用户组,密码,有效) values (?,?,?,?,?)", "T01", "张三", "", "", True)
            Mdl_填充.SysVal_read()
            ' Set again after SysVal_read, so the tests run with 主仓库 as the only warehouse
            ' whatever the reload filled in.
            SysVal_Ck_Info = New String() {"主仓库"}
        End Sub

        ''' <summary>
        ''' TestUi closes its forms first and the timer is then stopped. Anything still open is
        ''' closed before the data connection. ToArray takes a copy because closing a form changes
        ''' Application.OpenForms while it is being walked.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose

            TestUi.Close_Forms()
            Closer.Stop()
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray
                f.Close()
            Next
            CNmain.Close()
        End Sub

        ''' <summary>
        ''' Only the first modal form is handled on each tick, so nested dialogs are answered one
        ''' per tick. The save-type dialog gets 正式单, other dialogs get their Yes or OK button, and a
        ''' dialog with neither is closed.
        ''' </summary>
        Private Shared Sub Answer_Dialogs(sender As Object, e As EventArgs)
            For Each f As Form In Application.OpenForms
                If Not f.Modal Then Continue For
                If TypeOf f Is Frmdjsavetype_select Then CType(f, Frmdjsavetype_select).Btnzs.PerformClick() : Exit For
                ' The & is stripped because a button's mnemonic marker makes its text "&Yes" or
                ' "&OK".
                Dim Btn As Button = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes" OrElse b.Text.Replace("&", "") = "OK")
                If Btn IsNot Nothing Then Btn.PerformClick() Else f.Close()
                Exit For
            Next
        End Sub

        ''' <summary>
        ''' Returns the first cell of the first row. A query with no rows throws rather than
        ''' returning Nothing, which makes a missing record fail the test.
        ''' </summary>
        Private Shared Function Val(ByVal Sql As String) As Object
            Dim Ds As DataSet = Nothing
            CNmain.RunSql(Sql, Ds)
            Return Ds.Tables(0).Rows(0)(0)
        End Function

        Private Shared Function Cash() As Decimal
            ' The running balance of the 现金 settlement method, which starts at 0 in the fresh
            ' file. An advance receipt of 150 makes it 150; a payment of 60 from zero makes it
            ' -60.
            Return CDec(Val("select 金额 from 结算方式 where 名称='现金'"))
        End Function

        ''' <summary>
        ''' Ends the opening period both in the stored parameter and in the in-memory flag, so the
        ''' business windows accept documents as after the opening.
        ''' </summary>
        Private Shared Sub End_Opening()
            write_sysinfo_simp_para("期初建帐", "0")
            LOA_Int_qcjz_flag = 0
        End Sub

        ''' <summary>A sales delivery (or purchase receipt) of one line, saved and approved through its window.</summary>
        Private Shared Function Sell_Or_Buy(ByVal Sell As Boolean, ByVal Sl As Decimal, ByVal Dj As Decimal) As String
            Dim D As New Class_MyInData
            D.IN_spbh = New String() {"P1"}
            D.IN_SL = New Decimal() {Sl}
            D.IN_DJ = New Decimal() {Dj}
            D.IN_ZK = New Decimal() {1}
            D.IN_SuiLi = New Decimal() {0}
            ' IN_Rec_num is the index of the last line: 0 for one line here, 1 for the two-line
            ' receipt in the print tests.
            D.IN_Rec_num = 0
            D.IN_Sou_Text = D.IN_spbh
            Dim Djbh As String
            If Sell Then
                Dim F As New frmyw_xsckd(True)
                ' The window must accept its work state before it is shown, and the assert stops
                ' the test if it does not.
                Assert.True(F.Set_Window_Work_State(""))
                F.Show()
                F.Uc_kh1.SetBh("C1")
                F.cmbck.Text = "主仓库"
                F.CmbJsr.SetGh("T01")
                ' Imports the prepared line into the grid starting at row 0.
                F.导入增加行(0, D, False)
                ' The number is read before saving, since the window is closed straight after.
                ' Callers use it in their SQL checks.
                Djbh = F.TxtDjbh.Text
                ' Saving opens the save-type dialog, which the timer answers with 正式单. A sale of 4
                ' x 25 thus adds 100 to C1's receivable.
                F.BtnSave.PerformClick()
                F.Close()
            Else
                Dim F As New frmyw_cgrkd(True)
                Assert.True(F.Set_Window_Work_State(""))
                F.Show()
                F.Uc_Gys1.SetBh("S1")
                F.cmbck.Text = "主仓库"
                F.CmbJsr.SetGh("T01")
                F.导入增加行(0, D, False)
                Djbh = F.TxtDjbh.Text
                F.BtnSave.PerformClick()
                F.Close()
            End If
            Return Djbh
        End Function

        ''' <summary>An advance receipt (客户) or advance payment (供应商) through its window.</summary>
        Private Shared Sub Advance(ByVal Kh As Boolean, ByVal Je As Decimal)
            ' True gives an advance receipt from C1, False an advance payment to S1, both in cash.
            ' The amount lowers the receivable or payable by Je; with nothing owed, 150 makes the
            ' receivable -150.
            If Kh Then
                Dim F As New frmyw_yskd(True)
                F.Show()
                F.Uc_kh1.SetBh("C1")
                F.CmbJsr.SetGh("T01")
                F.cmbjsfs.Text = "现金"
                F.txtje.Text = Je.ToString
                F.BtnSave.PerformClick()
                F.Close()
            Else
                Dim F As New frmyw_yfkd(True)
                F.Show()
                F.Uc_Gys1.SetBh("S1")
                F.CmbJsr.SetGh("T01")
                F.cmbjsfs.Text = "现金"
                F.txtje.Text = Je.ToString
                F.BtnSave.PerformClick()
                F.Close()
            End If
        End Sub

        <Fact>
        Public Sub Receipt_Settles_The_Ticked_Sales_And_Clears_The_Receivable()
            ' Sale 4 x 25 = 100. The receipt window lists that single unsettled sale, and ticking
            ' every row totals 100 to receive.
            End_Opening()
            Dim Xs As String = Sell_Or_Buy(True, 4, 25)
            Dim Kh As New Class_Kh
            Assert.Equal(100D, Kh.Get_kh_Ysk("C1"))
            Dim F As New frmyw_sk
            F.Show()
            F.Uc_kh1.SetBh("C1")
            F.btndisp.PerformClick()
            Assert.Equal(1, F.DGV.Rows.Count)
            F.选取所有行ToolStripMenuItem1.PerformClick()
            Assert.Equal(100D, CDec(F.txthjsk.Text))
            F.cmbjsfs.Text = "现金"
            ' The note carries an apostrophe, so the check below shows the quote character
            ' survives the save.
            F.cmbdjbz.Text = "O'Neil 货款"
            Dim Skd As String = F.Txtdjbh.Text
            F.BtnSave.PerformClick()
            F.Close()
            Assert.Equal("O'Neil 货款", Val("select 单据备注 from 收付款单 where 单据编号='" & Skd & "'"))
            ' After the receipt the 100 receivable is gone and the 100 is in cash. The sale's line
            ' is marked settled (结款), which compares as the text "True".
            Assert.Equal(0D, Kh.Get_kh_Ysk("C1"))
            Assert.Equal(100D, Cash())
            Assert.Equal("True", Val("select 结款 from 业务单据明细 where 单据编号='" & Xs & "'").ToString)

            ' With its default criteria the find window lists the new receipt first.
            Using Q As New frmyw_skd_find
                Q.Show()
                Q.BtnFind.PerformClick()
                Assert.Equal(Skd, Q.DGV.Rows(0).Cells("单据编号").Value.ToString)
            End Using
            Dim G As New frmyw_sk
            G.Show()
            ' Reloading the receipt by number brings back the one settled sale as its only row.
            Assert.True(G.Load_Dj(Skd))
            Assert.Equal(1, G.DGV.Rows.Count)
            G.Close()
        End Sub

        <Fact>
        Public Sub A_Waybill_With_A_Quote_Is_Written_To_The_Delivery()
            End_Opening()
            Dim Xs As String = Sell_Or_Buy(True, 1, 10)
            ' The waybill window takes the document numbers and their document type. Using
            ' disposes it once OK has written the company and waybill number.
            Using F As New frminput_WL(New String() {Xs}, "销售出库单")
                F.Show()
                F.cmbwl_gs.Text = "D'Artagnan 快运"
                F.txtwl_ydhm.Text = "SF-1"
                F.btnok.PerformClick()
            End Using
            ' The company name holds an apostrophe, so the check shows it reaches 业务单据 intact.
            Assert.Equal("D'Artagnan 快运", Val("select 物流公司 from 业务单据 where 单据编号='" & Xs & "'"))
        End Sub

        <Fact>
        Public Sub Receipt_Over_The_Balance_Is_Kept_As_Prepayment_And_Settles_A_Later_Sale()
            End_Opening()
            ' Advance 150 against nothing owed gives -150; the sale of 100 then leaves -50.
            Advance(True, 150)
            Dim Kh As New Class_Kh
            Assert.Equal(-150D, Kh.Get_kh_Ysk("C1"))
            Assert.Equal(150D, Cash())
            Sell_Or_Buy(True, 4, 25)
            Assert.Equal(-50D, Kh.Get_kh_Ysk("C1"))
            Dim F As New frmyw_sk
            F.Show()
            F.Uc_kh1.SetBh("C1")
            F.btndisp.PerformClick()
            F.选取所有行ToolStripMenuItem1.PerformClick()
            F.cmbjsfs.Text = "现金"
            F.BtnSave.PerformClick()
            F.Close()
            ' The 100 settled comes out of the 150 prepaid: no cash moves, 50 stays prepaid.
            Assert.Equal(150D, Cash())
            Assert.Equal(-50D, Kh.Get_kh_Ysk("C1"))
            ' Get_kh_Je returns its four figures through ByRef arguments. Only Ys is checked: 50,
            ' the size of what is left of the 150 prepaid after the 100 sale.
            Dim Zje, Sk, Ys, Qk As Decimal
            Kh.Get_kh_Je("C1", Zje, Sk, Ys, Qk)
            Assert.Equal(50D, Ys)
        End Sub

        <Fact>
        Public Sub Payment_Settles_The_Purchases_And_An_Advance_Payment_Lowers_The_Payable()
            End_Opening()
            ' Purchase 2 x 30 = 60 payable. Paying it from cash leaves the payable at 0 and the
            ' cash at -60.
            Sell_Or_Buy(False, 2, 30)
            Dim Gys As New Class_GYS
            Assert.Equal(60D, Gys.Get_Gys_Yfk("S1"))
            Dim F As New frmyw_fk
            F.Show()
            F.Uc_Gys1.SetBh("S1")
            F.btndisp.PerformClick()
            F.选取所有行ToolStripMenuItem1.PerformClick()
            F.cmbjsfs.Text = "现金"
            Dim Fkd As String = F.Txtdjbh.Text
            F.BtnSave.PerformClick()
            F.Close()
            Assert.Equal(0D, Gys.Get_Gys_Yfk("S1"))
            Assert.Equal(-60D, Cash())
            Using Q As New frmyw_fkd_find
                Q.Show()
                Q.BtnFind.PerformClick()
                Assert.Equal(Fkd, Q.DGV.Rows(0).Cells("单据编号").Value.ToString)
            End Using
            Dim G As New frmyw_fk
            G.Show()
            Assert.True(G.Load_Dj(Fkd))
            G.Close()
            ' An advance of 40 with nothing owed makes the payable -40, and the cash falls to
            ' -100.
            Advance(False, 40)
            Assert.Equal(-40D, Gys.Get_Gys_Yfk("S1"))
            Assert.Equal(-100D, Cash())
        End Sub

        <Fact>
        Public Sub Opening_Balances_Are_Entered_And_Locked_After_Ending_The_Opening()
            ' End_Opening is not called here: the opening windows are used while the period is
            ' still open, and END_QCJZ ends it itself.
            Dim D As New Class_MyInData
            D.IN_spbh = New String() {"P1"} : D.IN_SL = New Decimal() {5} : D.IN_DJ = New Decimal() {8}
            D.IN_ZK = New Decimal() {1} : D.IN_SuiLi = New Decimal() {0} : D.IN_Rec_num = 0 : D.IN_Sou_Text = D.IN_spbh
            Using F As New frmsys_qc_sp
                F.Show()
                F.cmbck.Text = "主仓库"
                F.导入增加行(0, D, False)
                F.BtnSave.PerformClick()
            End Using
            ' 5 of P1 at 8 give a stock of 5 in 主仓库 and a cost price of 8.
            Assert.Equal(5D, New Class_SP().Get_SP_KCSL("P1", "主仓库", 0))
            Assert.Equal(8D, New Class_SP().Get_Sp_Dj("P1", "成本单价"))
            Using F As New frmsys_qc_kh
                F.Show()
                ' Row 0 is C1, the only customer in the fixture; column 2 takes its opening
                ' receivable.
                F.DGV.Rows(0).Cells(2).Value = 50D
                F.BtnSave.PerformClick()
            End Using
            Using F As New frmsys_qc_gys
                F.Show()
                F.DGV.Rows(0).Cells(2).Value = 70D
                F.BtnSave.PerformClick()
            End Using
            Assert.Equal(50D, New Class_Kh().Get_kh_Ysk("C1"))
            Assert.Equal(70D, New Class_GYS().Get_Gys_Yfk("S1"))

            ' END_QCJZ returns True on success and stores 期初建帐 as "0".
            Assert.True(MyProg.Mdl_公共子程序.END_QCJZ(True))
            Assert.Equal("0", Read_sysinfo_simp_para("期初建帐"))
            ' Once the opening has ended, each of the three opening windows is already disposed
            ' after construction, so the balances can no longer be changed.
            Assert.True(New frmsys_qc_kh().IsDisposed)
            Assert.True(New frmsys_qc_gys().IsDisposed)
            Assert.True(New frmsys_qc_sp().IsDisposed)
        End Sub

        <Fact>
        Public Sub Ledgers_Show_Opening_Sales_Receipts_And_Purchases()
            Using F As New frmsys_qc_kh
                F.Show()
                F.DGV.Rows(0).Cells(2).Value = 50D
                F.BtnSave.PerformClick()
            End Using
            ' Opening receivable 50, then sale 100 and advance 30, gives 50 + 100 - 30 = 120 in
            ' the summary.
            End_Opening()
            Sell_Or_Buy(True, 4, 25)
            Advance(True, 30)
            Using F As New frmreport_khyszb
                F.Show()
                F.Uc_kh1.SetBh("C1")
                F.BtnFind.PerformClick()
                Assert.Equal(120D, CDec(F.DGV.Rows(0).Cells("期末应收").Value))
            End Using
            Using F As New frmreport_khysmx
                F.Show()
                F.Uc_kh1.SetBh("C1")
                F.BtnFind.PerformClick()
                ' The row checked in the detail ledger is the one above the last, read at Count -
                ' 2, whose receivable shows the 120.
                Dim Last As DataGridViewRow = F.DGV.Rows(F.DGV.Rows.Count - 2)
                Assert.Equal(120D, CDec(Last.Cells("应收款").Value))
            End Using
            ' No supplier opening balance, so purchase 2 x 30 = 60 less advance 20 gives 40
            ' payable.
            Sell_Or_Buy(False, 2, 30)
            Advance(False, 20)
            Using F As New frmreport_gysyfzb
                F.Show()
                F.Uc_Gys1.SetBh("S1")
                F.BtnFind.PerformClick()
                Assert.Equal(40D, CDec(F.DGV.Rows(0).Cells("期末应付").Value))
            End Using
            Using F As New frmreport_gysyfmx
                F.Show()
                F.Uc_Gys1.SetBh("S1")
                F.BtnFind.PerformClick()
                Assert.Equal(40D, CDec(F.DGV.Rows(F.DGV.Rows.Count - 2).Cells("应付款").Value))
            End Using
        End Sub
        ''' <summary>A company expense or income with two kinds, saved as 正式单 through its window; returns its number.</summary>
        Private Shared Function Fee_Or_Income(ByVal F As Form, ByVal Col As String, ByVal Kinds() As String, ByVal Je() As Decimal) As String
            ' Shown first so its controls are created. Ctl then finds each control by name in the
            ' whole tree, taking the first match.
            F.Show()
            Dim Ctl = Function(n As String) F.Controls.Find(n, True)(0)
            Dim Dgv As DataGridView = Ctl("DGV")
            CType(Ctl("cmbjsfs"), ComboBox).Text = "现金"
            CType(Ctl("cmbjsr"), comboboxYG).SetGh("T01")
            ' One grid row per kind, in order: Col is the category column and 金额 the amount.
            For i As Integer = 0 To Kinds.Length - 1
                Dgv.Rows(i).Cells(Col).Value = Kinds(i)
                Dgv.Rows(i).Cells("金额").Value = Je(i)
            Next
            ' The total box is filled by hand with the sum of the amounts, for example 30 + 20 =
            ' 50.
            Ctl("txthjje").Text = Je.Sum.ToString
            CType(Ctl("BtnSave"), Button).PerformClick()
            ' Returns the largest document number of the type matching Col, taken as the one just
            ' saved: 费用类别 means 费用支出, any other column 其它收入. The window is left open.
            Return Val("select max(单据编号) from 收入费用 where 业务类型='" & IIf(Col = "费用类别", "费用支出", "其它收入") & "'").ToString
        End Function

        <Fact>
        Public Sub Income_Window_Closes_After_A_Category_Is_Typed_And_Cleared()
            Dim F As New frmyw_qtsr(True)
            F.Show()
            ' Typing a category and then setting the cell to DBNull must still let the window
            ' close, which disposes the shown form.
            F.DGV.Rows(0).Cells("收入类别").Value = "其它收入"
            F.DGV.Rows(0).Cells("收入类别").Value = DBNull.Value
            F.Close()
            Assert.True(F.IsDisposed)
        End Sub

        <Fact>
        Public Sub Company_Expense_And_Income_Move_The_Cash_And_Show_In_The_Company_Reports()
            End_Opening()
            ' Expenses 30 + 20 = 50 take the cash to -50; income 80 then brings it to 30.
            Dim Zc As String = Fee_Or_Income(New frmyw_fyzc(True), "费用类别", {"办公费", "运输费"}, {30D, 20D})
            Assert.Equal(-50D, Cash())
            Dim Sr As String = Fee_Or_Income(New frmyw_qtsr(True), "收入类别", {"其它收入"}, {80D})
            Assert.Equal(30D, Cash())

            Using F As New frmyw_fyzc_find
                F.Show()
                F.BtnFind.PerformClick()
                Assert.Equal(Zc, F.DGV.Rows(0).Cells("单据编号").Value.ToString)
            End Using
            Using F As New frmyw_qtsr_find
                F.Show()
                F.BtnFind.PerformClick()
                Assert.Equal(Sr, F.DGV.Rows(0).Cells("单据编号").Value.ToString)
            End Using
            Using F As New frmyw_fyzc(True)
                F.Show()
                Assert.True(F.Load_Dj(Zc))
                ' The reloaded expense keeps its kinds in entry order, so row 1 is the second
                ' kind.
                Assert.Equal("运输费", F.DGV.Rows(1).Cells("费用类别").Value.ToString)
            End Using
            Using F As New frmreport_gsszmxb
                F.Show()
                F.BtnFind.PerformClick()
                ' The last grid row holds the totals: 80 in and 50 out in cash.
                Dim Sum As DataGridViewRow = F.DGV.Rows(F.DGV.Rows.Count - 1)
                Assert.Equal(80D, CDec(Sum.Cells("现金_收入").Value))
                Assert.Equal(50D, CDec(Sum.Cells("现金_支出").Value))
            End Using
            Using F As New frmreport_xjyhszb
                F.Show()
                F.BtnFind.PerformClick()
                ' First throws if no 现金 row is listed. The row shows in 80, out 50 and balance 80
                ' - 50 = 30.
                Dim Xj As DataGridViewRow = F.DGV.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("帐号").Value.ToString = "现金")
                Assert.Equal(80D, CDec(Xj.Cells("本期入").Value))
                Assert.Equal(50D, CDec(Xj.Cells("本期出").Value))
                Assert.Equal(30D, CDec(Xj.Cells("结余").Value))
            End Using
            Using F As New frmreport_xjyhszmx
                F.Show()
                F.cmbjsfs.Text = "现金"
                F.BtnFind.PerformClick()
                ' At least the two cash documents show up in the cash detail.
                Assert.True(F.DGV.Rows.Count >= 2)
            End Using
        End Sub
        <Fact>
        Public Sub Closing_A_Month_Refuses_Documents_Dated_In_It()
            End_Opening()
            Sell_Or_Buy(True, 4, 25)
            ' The window offers the current month first; closing it takes in today's sale.
            Dim Last As Date = Today.AddDays(1 - Today.Day).AddMonths(1).AddDays(-1)
            Using F As New frmjz(True)
                F.Show()
                F.BtnJz.PerformClick()
                ' Once the close is done, the month can no longer be picked.
                Assert.False(F.NudMonth.Enabled)
            End Using
            ' The last close is stored as the final second of the month's last day, 23:59:59.
            Assert.Equal(Last.Date.AddDays(1).AddSeconds(-1), MyProg.Mdl_公共子程序.Get_Up_Jz_Date())
            Assert.Equal(100D, CDec(Val("select 结余金额 from 结帐表_客户 where 客户编号='C1'")))

            ' A receipt dated today falls in the closed month, so it is refused. Cash stays 0 and
            ' the receivable stays at the sale's 100.
            Dim Y As New frmyw_yskd(True)
            Y.Show()
            Y.Uc_kh1.SetBh("C1")
            Y.CmbJsr.SetGh("T01")
            Y.cmbjsfs.Text = "现金"
            Y.txtje.Text = "40"
            Y.BtnSave.PerformClick()
            Y.Close()
            Assert.Equal(0D, Cash())
            Assert.Equal(100D, New Class_Kh().Get_kh_Ysk("C1"))
        End Sub

        <Fact>
        Public Sub Closing_Keeps_The_Balances_Less_Their_Prepayments()
            End_Opening()
            ' Sale 100 less advance 30 leaves 70 receivable; purchase 3 x 10 = 30 less advance 20
            ' leaves 10 payable. Closing stores these net figures.
            Sell_Or_Buy(True, 4, 25)
            Sell_Or_Buy(False, 3, 10)
            Advance(True, 30)
            Advance(False, 20)
            Assert.Equal(70D, New Class_Kh().Get_kh_Ysk("C1"))
            Assert.Equal(10D, New Class_GYS().Get_Gys_Yfk("S1"))
            Using F As New frmjz(True)
                F.Show()
                F.BtnJz.PerformClick()
            End Using
            Assert.Equal(70D, CDec(Val("select 结余金额 from 结帐表_客户 where 客户编号='C1'")))
            Assert.Equal(10D, CDec(Val("select 结余金额 from 结帐表_供应商 where 供应商编号='S1'")))
        End Sub

        <Fact>
        Public Sub Closing_Carries_The_Outsourced_Count_Of_Each_Month_End()
            End_Opening()
            ' 10 of P1 are out for processing (外加工数 -10); 4 of them were sent next month.
            CNmain.RunSql("update 产品信息 set 外加工数=-10 where 产品编号='P1'")
            ' The -4 movement is dated one month on, formatted with OC_format_DateTime to fit the
            ' SQL literal.
            CNmain.RunSql("insert into 库存动态表 (业务类型,产品编号,仓库,日期,数量) values ('外加工出库单','P1','主仓库','" & Today.AddMonths(1).ToString(OC_format_DateTime) & "',-4)")
            ' The first close expects -10 - (-4) = -6, since the later movement is outside it. The
            ' second expects the full -10, with that movement inside the closed period.
            For Each Expected As Decimal In New Decimal() {-6D, -10D}
                Using F As New frmjz(True)
                    F.Show()
                    F.BtnJz.PerformClick()
                End Using
                ' Reads the count stored at the latest close date in 结帐表_日期.
                Assert.Equal(Expected, CDec(Val("select 数量 from 结帐表_外加工数 where 产品编号='P1' and 结帐日期=(select max(结帐日期) from 结帐表_日期)")))
            Next
        End Sub

        <Fact>
        Public Sub Settlement_Methods_And_Invoice_Kinds_Are_Kept_In_Their_Lists()
            Using F As New frmjsfs
                F.Show()
                ' A new method is typed into the first row with an empty 名称, and the check is that
                ' exactly one row of that name is saved.
                F.DGV.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("名称").Value.ToString = "").Cells("名称").Value = "承兑汇票"
                F.BtnSave.PerformClick()
            End Using
            Assert.Equal(1, CInt(Val("select count(*) from 结算方式 where 名称='承兑汇票'")))
            Using F As New frmfplx
                F.Show()
                F.DGV.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("名称").Value.ToString = "").Cells("名称").Value = "电子普票"
                F.BtnSave.PerformClick()
            End Using
            Assert.Equal(1, CInt(Val("select count(*) from 发票类型 where 名称='电子普票'")))
        End Sub

        <Fact>
        Public Sub A_Method_Renamed_To_The_Name_Of_One_Cleared_Stays()
            Using F As New frmjsfs
                F.Show()
                Dim Rows = F.DGV.Rows.Cast(Of DataGridViewRow)
                ' Rows are matched by 原名称, the name as loaded. First throws if 银行转账 or 微信 is not
                ' in the list.
                Rows.First(Function(r) r.Cells("原名称").Value.ToString = "银行转账").Cells("名称").Value = "微信"
                ' 银行转账 is renamed to 微信 while the existing 微信 row is cleared; after saving,
                ' exactly one 微信 remains.
                Rows.First(Function(r) r.Cells("原名称").Value.ToString = "微信").Cells("名称").Value = ""
                F.BtnSave.PerformClick()
            End Using
            Assert.Equal(1, CInt(Val("select count(*) from 结算方式 where 名称='微信'")))
        End Sub
        <Fact>
        Public Sub Piece_Rates_Pay_Sheet_And_Wage_Statistics()
            Using F As New Frminfo
                F.Set_Item_Type = "增加工资的项目"
                F.Show()
                F.txtname.Text = "绩效"
                F.btnadd.PerformClick()
            End Using
            ' The new item is kept in SysVal_GzjsItem with Procmode 1. The subtotal below counts
            ' it as an addition.
            Assert.Contains(SysVal_GzjsItem, Function(i) i.Name = "绩效" AndAlso i.Procmode = 1)

            Using F As New frmyw_yg_gxdjb(True)
                F.Show()
                F.txtcpbh.Text = "P1"
                ' Load_Gxdj is private, so it is called by reflection to fill the grid for P1
                ' before the rate row is added.
                GetType(frmyw_yg_gxdjb).GetMethod("Load_Gxdj", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F, Nothing)
                F.DGV.Rows.Add("加工", 2.5D, "")
                F.BtnSave.PerformClick()
            End Using
            ' The saved piece rate for 加工 on P1 is read back as 2.5.
            Assert.Equal(2.5D, MyProg.Mdl_公共子程序.Get_jjgz_dj_From_scgxANDcpbh("加工", "P1"))

            Dim Jj As New frmyw_yg_jjgzd(True)
            Assert.True(Jj.Set_Window_Work_State("新增"))
            Jj.Show()
            Jj.txtcpbh.Text = "P1"
            Dim R As DataGridViewRow = Jj.DGV.Rows(0)
            R.Cells("工号").Value = "T01"
            R.Cells("数量").Value = 10D
            R.Cells("生产工序").Value = "加工"
            ' Leaving the process cell fetches its unit price from 工序单价表.
            GetType(frmyw_yg_jjgzd).GetMethod("DGV_CellEndEdit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Jj, {Jj.DGV, New DataGridViewCellEventArgs(R.Cells("生产工序").ColumnIndex, 0)})
            Assert.Equal(25D, CDec(R.Cells("金额").Value))
            Jj.BtnSave.PerformClick()
            Dim Jjdh As String = Jj.TxtDjbh.Text
            Jj.Close()
            Using F As New frmyw_yg_jjgzd_find
                F.Show()
                F.BtnFind.PerformClick()
                Assert.Equal(Jjdh, F.DGV.Rows(0).Cells("单据编号").Value.ToString)
            End Using

            Dim G As New frmyw_yg_gzd(True)
            Assert.True(G.Set_Window_Work_State("新增"))
            G.Show()
            ' Finds T01's row in whichever grid it is given; First throws if T01 is absent.
            Dim T01 = Function(D As DataGridView) D.Rows.Cast(Of DataGridViewRow).First(Function(x) x.Cells("工号").Value.ToString = "T01")
            T01(G.DGV).Cells("基本工资").Value = 3000D
            T01(G.DGV).Cells("绩效").Value = 500D
            T01(G.DGV).Cells("社保").Value = 300D
            T01(G.DGV).Cells("工作时间").Value = 22D
            G.BtnSave.PerformClick()
            G.Close()
            Dim Ny As String = Today.ToString("yyyy年MM月")
            ' Pay-sheet total for this month, keyed by yyyy年MM月: 3000 + 500 - 300 = 3200, without
            ' the piece wage.
            Assert.Equal(3200D, CDec(Val("select 合计金额 from 工资单总表 where 年月='" & Ny & "'")))
            Using F As New frmyw_yg_gzd(True)
                F.Show()
                Assert.True(F.Load_Dj(Ny))
                Assert.Equal(300D, CDec(T01(F.DGV).Cells("社保").Value))
            End Using
            Using F As New frmyw_yg_gzd_find
                F.Show()
                F.BtnFind.PerformClick()
                Assert.Equal(Ny, F.DGV.Rows(0).Cells("年月").Value.ToString)
            End Using
            Using F As New frmyw_yg_report_yggz
                F.Show()
                F.BtnFind.PerformClick()
                Dim Yg As DataGridViewRow = T01(F.DGV)
                ' The statistics add the 25 piece wage from the piece-work sheet to the pay
                ' sheet's figures.
                Assert.Equal(25D, CDec(Yg.Cells("计件工资").Value))
                Assert.Equal(300D, CDec(Yg.Cells("社保").Value))
                ' Hours worked are only recorded: the subtotal is 3000 + 500 - 300 + 25.
                Assert.Equal(3225D, CDec(Yg.Cells("小计").Value))
            End Using
        End Sub
    End Class

End Namespace
