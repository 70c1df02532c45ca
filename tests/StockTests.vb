Imports lanrinia
Imports lanrinia.MyRunTimes
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单

Namespace lanrinia.Tests

    ''' <summary>
    ''' Warehouse, production and outsourcing documents saved through their own windows (the save
    ''' button, the save-type dialog answered 正式单), on a fresh copy of the program's empty data file
    ''' with two products, two warehouses, an outside worker, a customer and an operator; P2 starts
    ''' with 10 in 主仓库.
    ''' </summary>
    Public Class StockTests
        Implements IDisposable

        Private ReadOnly Dir As String
        ''' <summary>
        ''' A modal dialog runs its own message loop, in which this 200 ms tick still fires. That
        ''' lets the handler answer or close dialogs while a button click is blocked inside them.
        ''' </summary>
        Private ReadOnly Closer As New Timer With {.Interval = 200}
        ''' <summary>
        ''' The shared setting is captured when the test object is built, because the constructor
        ''' sets it to 0 and a test sets it to 3. Dispose puts the captured value back.
        ''' </summary>
        Private ReadOnly Old_Kcbz As Integer = LOA_Int_xskcbztx
        ''' <summary>True: the save-type dialog is answered 待审核 instead of 正式单.</summary>
        Private Pending As Boolean
        ''' <summary>What the 统一数量 input box is answered; it is closed unanswered while empty.</summary>
        Private Uniform As String = ""
        ''' <summary>The type names of the modal windows the closer has closed.</summary>
        Private ReadOnly Closed_Dialogs As New List(Of String)

        Public Sub New()

            TestUi.Guard()
            Dir = TestUi.Fresh_Data("stock")
            SysVal_Ck_Info = New String() {"主仓库", "分仓库"}
            OC_Curr_Gh_Ckqx_ALL_Flag = True
            OC_Curr_Gh_Qx = MyYgxx.Mdl_相关函数_员工.Get_ALL_Qx_List()
            ' Checks run in order, with at most one window handled per tick. The save-type dialog
            ' is answered 正式单 or, when Pending is set, 待审核. After that come the assembly dialog
            ' and the 统一数量 box when Uniform has a value; any other modal window is recorded and
            ' closed.
            AddHandler Closer.Tick, Sub()
                                        For Each f As Form In Application.OpenForms
                                            If TypeOf f Is Frmdjsavetype_select Then
                                                Dim T As Frmdjsavetype_select = f
                                                Dim B As Button = If(Pending, T.btnyd, T.Btnzs)
                                                B.PerformClick() : Exit For
                                            End If
                                            ' The assembly dialog: parts and kits in 主仓库, documents saved approved.
                                            If TypeOf f Is frmzzyl_select_kh_ck Then
                                                Dim S As frmzzyl_select_kh_ck = f
                                                S.cmbck.Text = "主仓库" : S.optsave_sh.Checked = True : S.BtnSave.PerformClick() : Exit For
                                            End If
                                            ' While Uniform is empty the box falls through to the
                                            ' general close below, which records it in
                                            ' Closed_Dialogs.
                                            If f.Modal AndAlso f.Text = "统一数量" AndAlso Uniform <> "" Then
                                                f.Controls.OfType(Of TextBox).First.Text = Uniform
                                                CType(f.AcceptButton, Button).PerformClick() : Exit For
                                            End If
                                            ' Recording the type name lets a test assert
                                            ' afterwards that a given dialog never appeared.
                                            If f.Modal Then Closed_Dialogs.Add(f.GetType.Name) : f.Close() : Exit For
                                        Next
                                    End Sub
            Closer.Start()
            For Each Bh As String In New String() {"P1", "P2"}
                Dim SP As New Class_SP
                SP.SP_Init(SP.Spxx)
                SP.Spxx.Cpbh = Bh : SP.Spxx.Cpmc = "产品" & Bh : SP.Spxx.Dw = "个" : SP.Spxx.Lb = "配件"
                ' A KcXx of 20 is above both starting stocks, P1's 0 and P2's 10, which is why the
                ' stock alarm test expects both products listed.
                SP.Spxx.KcXx = 20
                Assert.True(SP.SP_Add("新增"))
            Next
            ' P2's opening quantity of 10 in 主仓库 is set through the product class before 期初建帐 is
            ' written.
            Assert.True(New Class_SP().SP_Set_QCSL("P2", "主仓库", 10, True))
            write_sysinfo_simp_para("期初建帐", "0")
            Dim Gys As New Class_GYS
            Gys.Gysxx.gysbh = "S1" : Gys.Gysxx.gysmc = "加工厂一"
            Assert.True(Gys.Gys_Add("新增"))
            Dim Kh As New Class_Kh
            Kh.Khxx.Khbh = "C1" : Kh.Khxx.Khmc = "客户一"
            Assert.True(Kh.KH_Add("新增"))
            ' Operator T01 has an empty group and an empty password; every document window below
            ' is given T01 as its operator.
            MyYgxx.Mdl_相关函数_员工.Yg_Exec("insert into 员工信息 (工号,姓名,用户组,密码,有效) values (?,?,?,?,?)", "T01", "张三", "", "", True)
            Mdl_填充.SysVal_read()
            ' The warehouse list is set after the lists are read, as the program's settings would hold it.
            SysVal_Ck_Info = New String() {"主仓库", "分仓库"}
            ' Issues beyond stock are let through (the setting's 0) unless a test asks otherwise.
            LOA_Int_xskcbztx = 0
        End Sub

        ''' <summary>
        ''' The setting is restored before the timer stops and the database closes, so a test that
        ''' changed it does not pass the change on.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose

            TestUi.Close_Forms()
            LOA_Int_xskcbztx = Old_Kcbz
            Closer.Stop()
            CNmain.Close()
        End Sub

        ''' <summary>
        ''' One import line. IN_ZK is 1 and IN_SuiLi is 0, and IN_Rec_num is 0, the index of the
        ''' only line, as Two's value of 1 for two lines shows.
        ''' </summary>
        Private Shared Function Line(ByVal Cpbh As String, ByVal Sl As Decimal, Optional ByVal Dj As Decimal = 0) As Class_MyInData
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

        ''' <summary>Two lines: P1 and P2.</summary>
        Private Shared Function Two(ByVal Sl1 As Decimal, ByVal Sl2 As Decimal, Optional ByVal Dj As Decimal = 0) As Class_MyInData
            ' Line's single-element arrays are all replaced with two-element ones, both lines
            ' sharing the price Dj.
            Dim D As Class_MyInData = Line("P1", Sl1, Dj)
            D.IN_spbh = New String() {"P1", "P2"} : D.IN_SL = New Decimal() {Sl1, Sl2} : D.IN_DJ = New Decimal() {Dj, Dj}
            D.IN_ZK = New Decimal() {1, 1} : D.IN_SuiLi = New Decimal() {0, 0} : D.IN_Rec_num = 1 : D.IN_Sou_Text = D.IN_spbh
            Return D
        End Function

        ''' <summary>
        ''' A new document in window F (warehouse 主仓库 where it has one, operator T01), Fill setting
        ''' its own fields, the lines imported and the save button pressed; returns its number.
        ''' </summary>
        Private Shared Function Save(ByVal F As Object, ByVal Data As Class_MyInData, Optional ByVal Fill As Action = Nothing) As String
            ' F is an Object, so every call on it is late-bound; one helper can drive any document
            ' window with these members. The state is set to 新增 before Show. cmbck and Uc_Gys1 are
            ' filled only where the window has them, while CmbJsr, TxtDjbh and BtnSave must exist.
            Assert.True(F.Set_Window_Work_State("新增"))
            F.Show()
            If C(F, "cmbck") IsNot Nothing Then C(F, "cmbck").Text = "主仓库"
            CType(C(F, "CmbJsr"), comboboxYG).SetGh("T01")
            If C(F, "Uc_Gys1") IsNot Nothing Then CType(C(F, "Uc_Gys1"), Uc_Gys).SetBh("S1")
            ' Fill runs after the standard fields and before the lines are imported. Flags such as
            ' Dj_TH_Flag are therefore in place when the lines arrive.
            If Fill IsNot Nothing Then Fill()
            F.导入增加行(0, Data, False)
            ' The number is read before saving, because the window is closed right after the
            ' click.
            Dim Djbh As String = C(F, "TxtDjbh").Text
            CType(C(F, "BtnSave"), Button).PerformClick()
            F.Close()
            Return Djbh
        End Function

        ''' <summary>The find window Q lists Djbh after its find button.</summary>
        Private Shared Sub Found(ByVal Q As Form, ByVal Djbh As String)
            ' The window is shown before the find button is clicked. Each row's document number is
            ' turned into text before Contains compares it.
            Q.Show()
            CType(C(Q, "BtnFind"), Button).PerformClick()
            Dim G As DataGridView = C(Q, "DGV")
            Assert.Contains(Djbh, G.Rows.Cast(Of DataGridViewRow).Select(Function(r) "" & r.Cells("单据编号").Value.ToString))
            Q.Close()
        End Sub

        ''' <summary>A window's control by name (the designer's fields are not public).</summary>
        Private Shared Function C(ByVal F As Form, ByVal Name As String) As Control
            ' The search goes through nested containers as well (second argument True) and returns
            ' Nothing when no control has the name.
            Return F.Controls.Find(Name, True).FirstOrDefault
        End Function

        ''' <summary>The grid row whose column Col holds Val.</summary>
        Private Shared Function Row_Of(ByVal G As DataGridView, ByVal Col As String, ByVal Val As String) As DataGridViewRow
            ' First throws when no row matches, so a missing row fails the test at this point.
            Return G.Rows.Cast(Of DataGridViewRow).First(Function(r) "" & r.Cells(Col).Value.ToString = Val)
        End Function

        ''' <summary>
        ''' Val_Type 0 is the count used in most tests; the loss test reads Val_Type 3 to get the
        ''' loss count.
        ''' </summary>
        Private Shared Function Kcsl(ByVal Cpbh As String, Optional ByVal Ck As String = "主仓库", Optional ByVal Val_Type As Integer = 0) As Decimal
            Return New Class_SP().Get_SP_KCSL(Cpbh, Ck, Val_Type)
        End Function

        <Fact>
        Public Sub Transfer_Moves_Stock_Between_Warehouses_And_Unapproval_Moves_It_Back()
            ' Moving 4 of P2's 10 leaves 6 in 主仓库 and 4 in 分仓库.
            Dim F As New frmyw_zcd(True)
            Assert.True(F.Set_Window_Work_State("新增"))
            F.Show()
            F.cmbck.Text = "主仓库"
            F.cmbinck.Text = "分仓库"
            F.CmbJsr.SetGh("T01")
            F.导入增加行(0, Line("P2", 4), False)
            Dim Djbh As String = F.TxtDjbh.Text
            F.BtnSave.PerformClick()
            F.Close()
            Assert.True(Ywdj_Read_State(Djbh, "转仓单", "已审核"))
            Assert.Equal(6D, Kcsl("P2"))
            Assert.Equal(4D, Kcsl("P2", "分仓库"))

            ' Unapproval runs through a fresh window that loads nothing. It must put both
            ' warehouses back to 10 and 0.
            Assert.True(New frmyw_zcd(True).DJ_CxSH(Djbh, False))
            Assert.Equal(10D, Kcsl("P2"))
            Assert.Equal(0D, Kcsl("P2", "分仓库"))
        End Sub

        <Fact>
        Public Sub Loss_Report_Moves_Stock_Into_The_Loss_Count()
            ' Reporting 3 lost takes P2 from 10 to 7 and raises the loss count (Val_Type 3) to 3.
            Dim F As New frmyw_bsd(True)
            Assert.True(F.Set_Window_Work_State("新增"))
            F.Show()
            F.cmbck.Text = "主仓库"
            F.CmbJsr.SetGh("T01")
            F.导入增加行(0, Line("P2", 3), False)
            Dim Djbh As String = F.TxtDjbh.Text
            F.BtnSave.PerformClick()
            F.Close()
            Assert.True(Ywdj_Read_State(Djbh, "报损单", "已审核"))
            Assert.Equal(7D, Kcsl("P2"))
            Assert.Equal(3D, Kcsl("P2", "主仓库", 3))
        End Sub

        <Fact>
        Public Sub Pending_Loss_Report_Saved_Under_A_New_Number_Leaves_No_Copy_Under_The_Old()
            ' Answering 待审核 keeps the document unapproved, so it can be reopened in the 更改待审核单
            ' state and saved under the number with X appended. The old number must then no longer
            ' exist.
            Pending = True
            Dim Djbh As String = Save(New frmyw_bsd(True), Line("P2", 3))
            Dim F As New frmyw_bsd(True)
            Assert.True(F.Set_Window_Work_State("更改待审核单"))
            F.Show()
            Assert.True(F.Load_Dj(Djbh))
            F.TxtDjbh.Text = Djbh & "X"
            F.BtnSave.PerformClick()
            F.Close()
            Assert.True(MyProg.Mdl_公共子程序.Check_Djbh_Exist_Flag("报损单", Djbh & "X", -1))
            Assert.False(MyProg.Mdl_公共子程序.Check_Djbh_Exist_Flag("报损单", Djbh, -1))
        End Sub

        <Fact>
        Public Sub Loss_Report_List_Needs_The_Loss_Report_View_Right()
            ' Without the view right, the find window disposes itself while it is being built,
            ' before it is ever shown.
            OC_Curr_Gh_Qx = OC_Curr_Gh_Qx.Where(Function(q) q <> "报损单_查看单据").ToArray
            Assert.True(New frmyw_bsd_find().IsDisposed)
        End Sub

        <Fact>
        Public Sub Conversion_Consumes_One_Product_And_Makes_Another()
            ' This document has two grids; an empty row is inserted into any grid that has none,
            ' so that Add_row has a row to fill. P2 in DGVq is consumed (10 → 8) and P1 in DGVh is
            ' made (0 → 1).
            Dim F As New frmyw_xtzhd(True)
            Assert.True(F.Set_Window_Work_State("新增"))
            F.Show()
            F.cmbck.Text = "主仓库"
            F.CmbJsr.SetGh("T01")
            For Each G As DataGridViewYwDj In New DataGridViewYwDj() {F.DGVq, F.DGVh}
                If G.Rows.Count = 0 Then G.YwDjTable.Dgv_Insert_Empty_Row(G, -1, 1)
            Next
            Assert.True(F.DGVq.YwDjTable.Add_row(F.DGVq, "P2", 0, "形态转换单", ""))
            F.DGVq.Rows(0).Cells("数量").Value = 2D
            Assert.True(F.DGVh.YwDjTable.Add_row(F.DGVh, "P1", 0, "形态转换单", ""))
            F.DGVh.Rows(0).Cells("数量").Value = 1D
            Dim Djbh As String = F.TxtDjbh.Text
            F.BtnSave.PerformClick()
            F.Close()
            Assert.True(Ywdj_Read_State(Djbh, "形态转换单", "已审核"))
            Assert.Equal(8D, Kcsl("P2"))
            Assert.Equal(1D, Kcsl("P1"))
        End Sub

        <Fact>
        Public Sub Repricing_Changes_The_Cost_Price_And_Unapproval_Restores_It()
            ' The cost price is read before the document, so the unapproval can be checked against
            ' it.
            Dim Old As Decimal = New Class_SP().Get_Sp_Dj("P2", "成本单价")
            Dim F As New frmyw_chtjd(True)
            Assert.True(F.Set_Window_Work_State("新增"))
            F.Show()
            F.cmbck.Text = "主仓库"
            F.CmbJsr.SetGh("T01")
            ' The line has quantity 0 and price 7.5; approval writes the new cost price onto P2.
            F.导入增加行(0, Line("P2", 0, 7.5D), False)
            Dim Djbh As String = F.TxtDjbh.Text
            F.BtnSave.PerformClick()
            F.Close()
            Assert.True(Ywdj_Read_State(Djbh, "调价单", "已审核"))
            Assert.Equal(7.5D, New Class_SP().Get_Sp_Dj("P2", "成本单价"))

            Assert.True(New frmyw_chtjd(True).DJ_CxSH(Djbh, False))
            Assert.Equal(Old, New Class_SP().Get_Sp_Dj("P2", "成本单价"))
        End Sub

        <Fact>
        Public Sub Other_Issue_Lowers_Stock_And_Is_Refused_Beyond_Stock()
            ' The setting that forbids issuing more than the warehouse holds.
            LOA_Int_xskcbztx = 3
            ' With the limit on, issuing 2 of 10 is saved and issuing 50 is refused, so stock ends
            ' at 10 − 2 = 8.
            For Each Sl As Decimal In New Decimal() {2, 50}
                Dim F As New frmyw_qtcrk("其它出库", True)
                Assert.True(F.Set_Window_Work_State("新增"))
                F.Show()
                F.cmbck.Text = "主仓库"
                ' The issue kind is picked from the kinds the program's settings list.
                F.cmbcrktype.Items.Add("领用")
                F.cmbcrktype.Text = "领用"
                F.CmbJsr.SetGh("T01")
                F.导入增加行(0, Line("P2", Sl), False)
                F.BtnSave.PerformClick()
                F.Close()
            Next
            Assert.Equal(8D, Kcsl("P2"))
        End Sub

        <Fact>
        Public Sub Stock_Alarm_Lists_Products_Under_Their_Lower_Limit()
            ' The alarm report is searched without being shown. Both products are below their KcXx
            ' of 20.
            Dim F As New frmreport_kcbj
            F.Find_sp()
            Dim Listed As New List(Of String)
            For Each R As DataGridViewRow In F.DGV.Rows
                Listed.Add(R.Cells("产品编号").Value.ToString)
            Next
            F.Close()
            Assert.Contains("P1", Listed)
            Assert.Contains("P2", Listed)
        End Sub

        <Fact>
        Public Sub Production_Task_Is_Approved_And_Materials_Are_Issued_Against_It()
            Dim F As New frmyw_scrwd(True)
            Assert.True(F.Set_Window_Work_State("新增"))
            F.Show()
            F.Uc_kh1.SetBh("C1")
            F.CmbJsr.SetGh("T01")
            ' A task for 5 of P1 for customer C1, saved approved through the closer's 正式单 answer.
            F.导入增加行(0, Line("P1", 5), False)
            Dim Rwd As String = F.TxtDjbh.Text
            F.BtnSave.PerformClick()
            F.Close()
            Assert.True(Ywdj_Read_State(Rwd, "生产任务单", "已审核"))

            Dim L As New frmyw_llckd(True)
            Assert.True(L.Set_Window_Work_State("新增"))
            L.Show()
            L.cmbck.Text = "主仓库"
            L.CmbJsr.SetGh("T01")
            L.cmbllr.SetGh("T01")
            ' Entering the task number in txtscrwdh ties the issue of 4 P2 to the task; P2 falls
            ' from 10 to 6.
            L.txtscrwdh.Text = Rwd
            L.导入增加行(0, Line("P2", 4), False)
            Dim Lld As String = L.TxtDjbh.Text
            L.BtnSave.PerformClick()
            L.Close()
            Assert.True(Ywdj_Read_State(Lld, "领料出库单", "已审核"))
            Assert.Equal(6D, Kcsl("P2"))
            ' The task analysis and its details show the issue against the task.
            Dim Zb As New frmreport_scrwd_zb
            Zb.Show() : Zb.Find_sp()
            ' The task shows 4 issued, and all 5 still unfinished, since nothing has been received
            ' against it.
            Assert.Equal(4D, CDec(Row_Of(Zb.DGV, "单据编号", Rwd).Cells("已领料数量").Value))
            Assert.Equal(5D, CDec(Row_Of(Zb.DGV, "单据编号", Rwd).Cells("未完成数量").Value))
            Zb.Close()
            Dim Mx As New frmreport_scrwd_mx
            Mx.Show() : Mx.Find_sp()
            Assert.Equal(4D, CDec(Row_Of(Mx.DGV, "单据编号", Lld).Cells("数量").Value))
            Mx.Close()
        End Sub

        <Fact>
        Public Sub Issue_Approved_From_The_List_Sets_The_State_Of_Its_Task()
            ' The state setting is shared, so it is set for this test only and restored in
            ' Finally, even when an assertion fails.
            Dim Old_State As String = LOA_Str_state_scrwd_set_llckd_sh
            LOA_Str_state_scrwd_set_llckd_sh = "生产中"
            Try
                Dim T As New frmyw_scrwd(True)
                Dim Rwd As String = Save(T, Line("P1", 5), Sub() T.Uc_kh1.SetBh("C1"))
                ' Pending is set after the task is saved: the task is approved and the issue is
                ' saved as 待审核, left to be approved below.
                Pending = True
                Dim L As New frmyw_llckd(True)
                Dim Lld As String = Save(L, Line("P2", 4), Sub()
                                                              L.txtscrwdh.Text = Rwd
                                                              L.cmbllr.SetGh("T01")
                                                          End Sub)
                ' Approved as the list window does it, through a document window that is never loaded.
                Using W As New frmyw_llckd(True)
                    ' Approving the issue must write into the task the state that
                    ' LOA_Str_state_scrwd_set_llckd_sh names.
                    Assert.True(W.DJ_SH(Lld, True, True, True))
                End Using
                Dim Ds As DataSet = Nothing
                ' RunSql fills Ds with the task header's 单据状态.
                CNmain.RunSql("select 单据状态 from 业务单据 where 单据编号='" & Rwd & "'", Ds)
                Assert.Equal("生产中", Ds.Tables(0).Rows(0)(0).ToString)
            Finally
                LOA_Str_state_scrwd_set_llckd_sh = Old_State
            End Try
        End Sub

        <Fact>
        Public Sub Outsourced_Receipt_Raises_Stock_And_The_Workers_Payable()
            Dim F As New frmyw_wjgrkd(True)
            Assert.True(F.Set_Window_Work_State("新增"))
            F.Show()
            F.Uc_Gys1.SetBh("S1")
            F.cmbck.Text = "主仓库"
            F.CmbJsr.SetGh("T01")
            ' Receiving 3 of P1 at price 2 raises stock to 3 and S1's payable to 3 × 2 = 6.
            F.导入增加行(0, Line("P1", 3, 2), False)
            Dim Djbh As String = F.TxtDjbh.Text
            F.BtnSave.PerformClick()
            F.Close()
            Assert.True(Ywdj_Read_State(Djbh, "外加工入库单", "已审核"))
            Assert.Equal(3D, Kcsl("P1"))
            Assert.Equal(6D, New Class_GYS().Get_Gys_Yfk("S1"))
        End Sub

        <Fact>
        Public Sub Assembly_Preview_Shows_The_Shortage_And_Assembling_Uses_The_Parts()
            Dim SP As New Class_SP
            SP.SP_Init(SP.Spxx)
            SP.Spxx.Cpbh = "K1" : SP.Spxx.Cpmc = "套件" : SP.Spxx.Dw = "套" : SP.Spxx.Lb = "成品"
            Assert.True(SP.SP_Add("新增"))
            ' K1 is given P2 as its part. With P2's 10 in stock, 12 kits show a shortage of 2.
            Using Z As New frmDOC_Zzsq("", "K1")
                Z.Add_Parts(New String() {"P2"})
                Assert.True(Z.Save())
            End Using
            Dim F As New frmzzyl
            F.Show()
            F.导入增加行(0, Line("K1", 12), False)
            F.Btnyl.PerformClick()
            Dim Row As DataGridViewRow = F.DGVkcyl.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("产品编号").Value.ToString = "P2")
            Assert.Equal(2D, CDec(Row.Cells("欠缺量").Value))

            ' The kit quantity is lowered to 3 and the preview is run again. Each part row then
            ' gets a warehouse before assembling, and the closer answers the assembly dialog with
            ' 主仓库, approved.
            F.DGVCP.Rows(0).Cells("数量").Value = 3D
            F.Btnyl.PerformClick()
            For Each R As DataGridViewRow In F.DGVkcyl.Rows
                R.Cells("进出仓库名称").Value = "主仓库"
            Next
            F.Btnzzcp.PerformClick()
            F.Close()
            ' Three kits are made and 3 of P2 are used, leaving 10 − 3 = 7.
            Assert.Equal(3D, Kcsl("K1"))
            Assert.Equal(7D, Kcsl("P2"))
        End Sub

        <Fact>
        Public Sub Assembling_After_The_Quantity_Is_Cleared_Saves_Nothing()
            Dim SP As New Class_SP
            SP.SP_Init(SP.Spxx)
            SP.Spxx.Cpbh = "K1" : SP.Spxx.Cpmc = "套件" : SP.Spxx.Dw = "套" : SP.Spxx.Lb = "成品"
            Assert.True(SP.SP_Add("新增"))
            Using Z As New frmDOC_Zzsq("", "K1")
                Z.Add_Parts(New String() {"P2"})
                Assert.True(Z.Save())
            End Using
            Dim F As New frmzzyl
            F.Show()
            F.导入增加行(0, Line("K1", 3), False)
            F.Btnyl.PerformClick()
            For Each R As DataGridViewRow In F.DGVkcyl.Rows
                R.Cells("进出仓库名称").Value = "主仓库"
            Next
            ' The kit quantity is cleared after the preview, so assembling must book nothing: K1
            ' stays at 0 and P2 at 10.
            F.DGVCP.Rows(0).Cells("数量").Value = 0D
            F.Btnzzcp.PerformClick()
            F.Close()
            Assert.Equal(0D, Kcsl("K1"))
            Assert.Equal(10D, Kcsl("P2"))
        End Sub

        <Fact>
        Public Sub Other_Receipt_Of_Its_Kind_Raises_Stock_And_Is_Found()
            Dim F As New frmyw_qtcrk("其它入库", True)
            Dim Djbh As String = Save(F, Two(3, 2), Sub()
                                                         ' The receipt kind is added to the list before it is
                                                         ' chosen, as with the issue kind above.
                                                         F.cmbcrktype.Items.Add("赠品")
                                                         F.cmbcrktype.Text = "赠品"
                                                     End Sub)
            Assert.True(Ywdj_Read_State(Djbh, "其它入库", "已审核"))
            ' Receiving 3 of P1 and 2 of P2 gives 3 and 10 + 2 = 12.
            Assert.Equal(3D, Kcsl("P1"))
            Assert.Equal(12D, Kcsl("P2"))
            Found(New frmyw_qtcrk_find("其它入库"), Djbh)
        End Sub

        <Fact>
        Public Sub Stocktake_Books_The_Counted_Quantity_Against_The_Book()
            ' The counted 4 and 7 become the book quantities in 主仓库: P1 goes from 0 to 4 and P2
            ' from 10 to 7. 分仓库 is untouched.
            Dim Djbh As String = Save(New frmyw_pdd(True), Two(4, 7))
            Assert.True(Ywdj_Read_State(Djbh, "盘点单", "已审核"))
            Assert.Equal(4D, Kcsl("P1"))
            Assert.Equal(7D, Kcsl("P2"))
            Assert.Equal(0D, Kcsl("P2", "分仓库"))
            Found(New frmyw_pdd_find, Djbh)
        End Sub

        <Fact>
        Public Sub Scrap_Lowers_Stock_And_Is_Found()
            ' With issues beyond stock let through, scrapping 1 P1 leaves −1; P2 goes from 10 to
            ' 7.
            Dim Djbh As String = Save(New frmyw_bfd(True), Two(1, 3))
            Assert.True(Ywdj_Read_State(Djbh, "报废单", "已审核"))
            Assert.Equal(-1D, Kcsl("P1"))
            Assert.Equal(7D, Kcsl("P2"))
            Found(New frmyw_bfd_find, Djbh)
        End Sub

        <Fact>
        Public Sub Lending_And_Its_Give_Back_Move_Stock_And_Are_Counted()
            Dim F As New frmyw_jq("借出", True)
            ' Lending 1 P1 and 4 P2 to C1 leaves P2 at 6. The give-back of 1 and 3 brings P1 to 0
            ' and P2 to 9, so 4 − 3 = 1 of P2 is still out.
            Dim Jc As String = Save(F, Two(1, 4), Sub() F.cmbjqr.Text = "C1")
            Assert.True(Ywdj_Read_State(Jc, "借出", "已审核"))
            Assert.Equal(6D, Kcsl("P2"))
            Dim H As New frmyw_jq("借出还回", True)
            Dim Hh As String = Save(H, Two(1, 3), Sub() H.cmbjqr.Text = "C1")
            Assert.True(Ywdj_Read_State(Hh, "借出还回", "已审核"))
            Assert.Equal(0D, Kcsl("P1"))
            Assert.Equal(9D, Kcsl("P2"))
            Found(New frmyw_jq_find, Hh)
            Dim T As New frmreport_cpjqstjb
            T.Show()
            T.Find_sp()
            Assert.Equal(1D, CDec(Row_Of(T.DGV, "产品编号", "P2").Cells("未还借出数量").Value))
            T.Close()
        End Sub

        <Fact>
        Public Sub Production_Receipt_And_Its_Return_Move_Stock()
            Dim F As New frmyw_scrkd(True)
            Dim Rk As String = Save(F, Two(2, 3), Sub()
                                                          ' Dj_TH_Flag is set in Fill, before the lines are
                                                          ' imported. A receipt of 2 and 3 gives P1 2 and P2
                                                          ' 13; the return of 1 and 1 then gives 1 and 12.
                                                          F.Dj_TH_Flag = False
                                                          F.cmbrkr.SetGh("T01")
                                                      End Sub)
            Assert.True(Ywdj_Read_State(Rk, "生产入库单", "已审核"))
            Assert.Equal(2D, Kcsl("P1"))
            Assert.Equal(13D, Kcsl("P2"))
            Dim T As New frmyw_scrkd(True)
            Dim Th As String = Save(T, Two(1, 1), Sub()
                                                          T.Dj_TH_Flag = True
                                                          T.cmbrkr.SetGh("T01")
                                                      End Sub)
            Assert.True(Ywdj_Read_State(Th, "生产入库单", "已审核"))
            Assert.Equal(1D, Kcsl("P1"))
            Assert.Equal(12D, Kcsl("P2"))
            Found(New frmyw_scrkd_find, Th)
        End Sub

        <Fact>
        Public Sub Production_Receipt_Against_A_Task_Counts_On_The_Task()
            Dim W As New frmyw_scrwd(True)
            Dim Rwd As String = Save(W, Line("P1", 5), Sub() W.Uc_kh1.SetBh("C1"))
            Dim F As New frmyw_scrkd(True)
            ' Receiving 4 against the task of 5 raises stock to 4 and records 4 as received on the
            ' task's P1 line.
            Save(F, Line("P1", 4), Sub()
                                       F.Dj_TH_Flag = False
                                       F.cmbrkr.SetGh("T01")
                                       F.txtscrwdh.Text = Rwd
                                   End Sub)
            Assert.Equal(4D, Kcsl("P1"))
            Assert.Equal(4D, Get_Dj_cpsl("生产任务单", Rwd, "P1", "已入库数量"))
        End Sub

        <Fact>
        Public Sub Uniform_Quantity_Updates_The_Production_Receipt_Totals()
            Dim F As New frmyw_scrkd(True)
            Assert.True(F.Set_Window_Work_State("新增"))
            F.Show()
            F.导入增加行(0, Two(2, 3), False)
            ' Uniform is set before the click: the click blocks inside the modal box until the
            ' closer fills in 5. Both lines then hold 5, for a total of 10.
            Uniform = "5"
            F.统一数量ToolStripMenuItem6.PerformClick()
            Assert.Equal(10D, CDec(F.LBhjsl.Text))
        End Sub

        <Fact>
        Public Sub Task_State_Is_Not_Changed_When_A_Selected_Task_Lies_In_A_Closed_Period()
            Dim Old As New frmyw_scrwd(True)
            ' The first task is dated two days back. The closing row below is dated one second
            ' before today, so only that task lies in the closed period.
            Save(Old, Line("P1", 5), Sub()
                                         Old.Uc_kh1.SetBh("C1")
                                         Old.DTPrq.Value = Today.AddDays(-2)
                                     End Sub)
            Dim W As New frmyw_scrwd(True)
            Save(W, Line("P1", 5), Sub() W.Uc_kh1.SetBh("C1"))
            ' The closing date is written with OC_format_DateTime, the format the program uses for
            ' dates.
            CNmain.RunSql("insert into 结帐表_日期(结帐日期,发生时间,工号) values ('" & Today.AddSeconds(-1).ToString(OC_format_DateTime) & "','" & Now.ToString(OC_format_DateTime) & "','T01')")
            Dim Q As New frmyw_scrwd_find
            Q.Show()
            Q.DTPrq1.Value = Today.AddDays(-10)
            Q.BtnFind.PerformClick()
            For Each R As DataGridViewRow In Q.DGV.Rows
                R.Selected = True
            Next
            ' Both tasks are selected. Because one of them lies in the closed period, the state
            ' dialog frminput_chg_DjState must not open, and the closer would have recorded it if
            ' it had.
            Q.更改生产状态ToolStripMenuItem.PerformClick()
            Q.Close()
            Assert.DoesNotContain("frminput_chg_DjState", Closed_Dialogs)
        End Sub

        <Fact>
        Public Sub Production_Arrival_And_Inspection_Are_Saved_And_Found()
            ' Arrival and inspection documents are saved approved, yet P2 stays at its opening 10.
            Dim Dh As String = Save(New frmyw_scrkdhd(True), Two(2, 3))
            Assert.True(Ywdj_Read_State(Dh, "生产到货单", "已审核"))
            Found(New frmyw_scrkdhd_find, Dh)
            Dim Ys As String = Save(New frmyw_scrkys(True), Two(2, 3))
            Assert.True(Ywdj_Read_State(Ys, "生产验收单", "已审核"))
            Found(New frmyw_scrkys_find, Ys)
            Assert.Equal(10D, Kcsl("P2"))
        End Sub

        <Fact>
        Public Sub Arrival_Notes_Total_The_Weight_Of_Their_Lines()
            ' Only P1 has a unit weight. The lines of 2 P1 and 3 P2 total 2 × 1.5 = 3 on both
            ' document types.
            CNmain.RunSql("update 产品信息 set 单品重量=1.5 where 产品编号='P1'")
            Dim Dh As String = Save(New frmyw_scrkdhd(True), Two(2, 3))
            Assert.Equal(3D, CDec(CNmain.GetOneData("select 合计重量 from 业务单据 where 业务类型='生产到货单' and 单据编号='" & Dh & "'")))
            Dh = Save(New frmyw_cgdhd(True), Two(2, 3))
            Assert.Equal(3D, CDec(CNmain.GetOneData("select 合计重量 from 业务单据 where 业务类型='采购到货单' and 单据编号='" & Dh & "'")))
        End Sub

        <Fact>
        Public Sub Merging_Batches_Of_The_Same_Name_Keeps_Their_Dates()
            For Each Sl As String In New String() {"2", "3"}
                ' Two rows of batch A for P1, of 2 and 3, with the same dates.
                CNmain.RunSql("insert into 产品批次表 (产品编号,仓库,批次,数量,生产日期,到期日期) values ('P1','主仓库','A'," & Sl & ",'2024-01-01','2025-01-01')")
            Next
            ' Merging must leave one row with 5 that keeps both dates.
            Assert.True(New Class_SP().PC_SampName_HB("P1"))
            Assert.Equal(1D, CDec(CNmain.GetOneData("select count(*) from 产品批次表 where 产品编号='P1'")))
            Assert.Equal(1D, CDec(CNmain.GetOneData("select count(*) from 产品批次表 where 产品编号='P1' and 数量=5 and 生产日期='2024-01-01' and 到期日期='2025-01-01'")))
        End Sub

        <Fact>
        Public Sub Outsourcing_Order_Is_Saved_And_Found()
            ' Both lines are priced 5.
            Dim Djbh As String = Save(New frmyw_wtwjgd(True), Two(2, 3, 5))
            Assert.True(Ywdj_Read_State(Djbh, "委托外加工单", "已审核"))
            Found(New frmyw_wtwjgd_find, Djbh)
        End Sub

        <Fact>
        Public Sub Outsourced_Issue_And_Its_Return_Move_Stock_To_The_Worker_And_Back()
            Dim F As New frmyw_wjgckd(True)
            ' Issuing 1 P1 and 4 P2 to the worker leaves P1 at −1 and P2 at 6. The return of 1 and
            ' 3 brings them to 0 and 9.
            Dim Ck As String = Save(F, Two(1, 4), Sub() F.Dj_TH_Flag = False)
            Assert.True(Ywdj_Read_State(Ck, "外加工出库单", "已审核"))
            Assert.Equal(-1D, Kcsl("P1"))
            Assert.Equal(6D, Kcsl("P2"))
            Dim T As New frmyw_wjgckd(True)
            Dim Th As String = Save(T, Two(1, 3), Sub() T.Dj_TH_Flag = True)
            Assert.True(Ywdj_Read_State(Th, "外加工出库单", "已审核"))
            Assert.Equal(0D, Kcsl("P1"))
            Assert.Equal(9D, Kcsl("P2"))
            Found(New frmyw_wjgckd_find, Th)
            ' Out 4, back 3: one P2 stays with the worker.
            Dim Tj As New frmreport_wjgcptjb
            Tj.Show() : Tj.Find_sp()
            Assert.Equal(1D, CDec(Row_Of(Tj.DGV, "产品编号", "P2").Cells("本期出库数量").Value))
            Assert.Equal(-1D, CDec(Row_Of(Tj.DGV, "产品编号", "P2").Cells("本期结存数量").Value))
            Tj.Close()
            Dim Mx As New frmreport_wjgcpmxb
            Mx.Show() : Mx.Find_sp()
            ' Two documents of two lines each give four rows with a document number; rows without
            ' one are left out of the count.
            Assert.Equal(4, Mx.DGV.Rows.Cast(Of DataGridViewRow).Count(Function(r) "" & r.Cells("单据编号").Value.ToString <> ""))
            Mx.Close()
        End Sub

        <Fact>
        Public Sub Outsourced_Issue_Totals_Follow_Batch_Quantities_When_The_Warehouse_Changes()
            Dim Old_Fill As Integer = LOA_Int_PC_Use_fill_sl
            ' LOA_Int_PC_Use_fill_sl is 1 for this test only and is restored in Finally.
            LOA_Int_PC_Use_fill_sl = 1
            Try
                Dim F As New frmyw_wjgckd(True)
                Assert.True(F.Set_Window_Work_State("新增"))
                F.Show()
                F.cmbck.Text = "主仓库"
                F.导入增加行(0, Line("P2", 4), False)
                F.DGV.Rows(0).Cells("批次").Value = "B1"
                ' Batch B1 has no stock in 分仓库, so the line takes 0 and the total must follow.
                F.cmbck.Text = "分仓库"
                Assert.Equal(0D, CDec(F.DGV.Rows(0).Cells("数量").Value))
                Assert.Equal(0D.ToString(OC_format_Num), F.LBhjsl.Text)
                F.Close()
            Finally
                LOA_Int_PC_Use_fill_sl = Old_Fill
            End Try
        End Sub

        <Fact>
        Public Sub Outsourced_Receipt_Return_Books_A_Negative_Cost()
            Dim F As New frmyw_wjgrkd(True)
            ' A returned outsourced receipt of 3 P2 at price 2 takes stock from 10 to 7 and books
            ' −3 and −3 × 2 = −6 in its stock move.
            Dim Djbh As String = Save(F, Line("P2", 3, 2), Sub() F.Dj_TH_Flag = True)
            Assert.True(Ywdj_Read_State(Djbh, "外加工入库单", "已审核"))
            Assert.Equal(7D, Kcsl("P2"))
            Dim Ds As DataSet = Nothing
            CNmain.RunSql("select 数量,成本金额 from 库存动态表 where 单据编号='" & Djbh & "'", Ds)
            Assert.Equal(-3D, CDec(Ds.Tables(0).Rows(0)("数量")))
            Assert.Equal(-6D, CDec(Ds.Tables(0).Rows(0)("成本金额")))
        End Sub

        <Fact>
        Public Sub Outsourced_Report_Hide_Menus_Before_A_Search_Leave_The_Empty_Grid()
            Dim Tj As New frmreport_wjgcptjb
            Tj.Show()
            ' Both hide menus are clicked before any search, when the grid has no rows, and the
            ' grid must stay empty.
            Tj.隐藏未进行出入操作的产品ToolStripMenuItem.PerformClick()
            Tj.隐藏结存0的产品ToolStripMenuItem.PerformClick()
            Assert.Equal(0, Tj.DGV.Rows.Count)
            Tj.Close()
        End Sub

        <Fact>
        Public Sub Outsourced_Arrival_And_Inspection_Are_Saved_And_Found()
            Dim Dh As String = Save(New frmyw_wjgdhd(True), Two(2, 3))
            Assert.True(Ywdj_Read_State(Dh, "外加工到货单", "已审核"))
            Found(New frmyw_wjgdhd_find, Dh)
            ' As with production, the outsourced arrival and inspection leave P2 at 10.
            Dim Ys As String = Save(New frmyw_wjgys(True), Two(2, 3))
            Assert.True(Ywdj_Read_State(Ys, "外加工验收单", "已审核"))
            Found(New frmyw_wjgys_find, Ys)
            Assert.Equal(10D, Kcsl("P2"))
        End Sub

        <Fact>
        Public Sub Stock_Query_Lists_Each_Product_In_Its_Warehouse()
            Dim F As New frmreport_spkc
            F.Show()
            ' With 主仓库 chosen, P2's row shows that warehouse and its opening 10.
            F.cmbck.Text = "主仓库"
            F.Find_sp()
            Dim R As DataGridViewRow = Row_Of(F.DGV, "产品编号", "P2")
            Assert.Equal("主仓库", R.Cells("仓库").Value.ToString)
            Assert.Equal(10D, CDec(R.Cells("库存数量").Value))
            F.Close()
        End Sub

        <Fact>
        Public Sub Production_Flow_With_Two_Steps_Is_Saved_And_Found()
            Dim F As New frmyw_sclcb(True)
            F.Show()
            F.txtcpbh.Text = "P1"
            F.txtscsl.Text = "5"
            F.Cmbjsr.SetGh("T01")
            ' Rows 0 and 1 are already in the grid once the window is shown, so the two steps are
            ' written into them.
            F.DGV.Rows(0).Cells("生产工序").Value = "裁剪"
            F.DGV.Rows(1).Cells("生产工序").Value = "缝制"
            Dim Djbh As String = F.TxtDjbh.Text
            F.BtnSave.PerformClick()
            F.Close()
            Assert.True(Ywdj_Read_State(Djbh, "生产流程表", "已审核"))
            Found(New frmyw_sclcb_find, Djbh)
        End Sub

        <Fact>
        Public Sub Process_Materials_Are_Added_Lost_Moved_And_Converted_And_Totalled()
            ' The step names set here are the ones the process windows are given.
            SysVal_scgx_name = New String() {"裁剪", "缝制"}
            Dim A As New frmyw_gxwl_add
            ' 10 good P1 are added to 裁剪 and 2 are lost there. 3 move on to 缝制, and 1 P1 in 缝制 is
            ' converted into 2 P2.
            A.Show() : A.TxtCpbh.Text = "P1" : A.cmbgx.Text = "裁剪" : A.txthgsl.Text = "10" : A.CmbJsr.SetGh("T01") : A.BtnSave.PerformClick() : A.Close()
            Dim S As New frmyw_gxwl_sh
            S.Show() : S.TxtCpbh.Text = "P1" : S.cmbgx.Text = "裁剪" : S.txtbhgsl.Text = "2" : S.CmbJsr.SetGh("T01") : S.BtnSave.PerformClick() : S.Close()
            Dim L As New frmyw_gxwl_lz
            L.Show() : L.TxtCpbh.Text = "P1" : L.cmbgx.Text = "裁剪" : L.cmbgx_in.Text = "缝制" : L.txthgsl.Text = "3" : L.CmbJsr.SetGh("T01") : L.BtnSave.PerformClick() : L.Close()
            Dim X As New frmyw_gxwl_xtzh
            X.Show() : X.TxtCpbh.Text = "P1" : X.cmbgx.Text = "缝制" : X.txthgsl.Text = "1" : X.TxtCpbh_in.Text = "P2" : X.cmbgx_in.Text = "缝制" : X.txthgsl_in.Text = "2"
            X.CmbJsr.SetGh("T01") : X.BtnSave.PerformClick() : X.Close()
            Dim Hg, Bhg As Decimal
            Dim G As New class_gxwl
            ' Get_Gx_SL fills Hg and Bhg by reference. 裁剪 holds 10 − 2 − 3 = 5, P1 in 缝制 holds 3 −
            ' 1 = 2, and P2 in 缝制 holds 2.
            G.Get_Gx_SL("P1", "裁剪", Hg, Bhg) : Assert.Equal(5D, Hg)
            G.Get_Gx_SL("P1", "缝制", Hg, Bhg) : Assert.Equal(2D, Hg)
            G.Get_Gx_SL("P2", "缝制", Hg, Bhg) : Assert.Equal(2D, Hg)

            Dim Hz As New frmreport_gxwl_hzb
            Hz.Show() : Hz.Find_sp()
            ' The 裁剪 summary row: 10 in, 3 out, 2 lost, and a balance of 5.
            Dim R As DataGridViewRow = Row_Of(Hz.DGV, "工序", "裁剪")
            Assert.Equal(10D, CDec(R.Cells("流入合格数量").Value))
            Assert.Equal(3D, CDec(R.Cells("流出合格数量").Value))
            Assert.Equal(2D, CDec(R.Cells("损耗数量").Value))
            Assert.Equal(5D, CDec(R.Cells("结存数量").Value))
            Hz.Close()
            Dim Mx As New frmreport_gxwl_mxb
            Mx.Show() : Mx.Find_sp()
            ' The details total row reads 9, which equals the moves summed with their signs: 10 −
            ' 2 − 3 + 3 − 1 + 2 = 9.
            Assert.Equal(9D, CDec(Mx.DGV.Rows(Mx.DGV.Rows.Count - 1).Cells("合格数量").Value))
            Mx.Close()
            Dim Q As New frmreport_gxwl_find
            Q.Show() : Q.BtnFind.PerformClick()
            ' P1's total of good pieces is the sum of its two steps, 5 in 裁剪 and 2 in 缝制.
            Assert.Equal(7D, CDec(Row_Of(Q.DGV, "产品编号", "P1").Cells("总计合格数").Value))
            Q.Close()
        End Sub

    End Class

End Namespace
