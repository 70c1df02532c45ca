Imports lanrinia
Imports lanrinia.MyRunTimes

Namespace lanrinia.Tests

    ''' <summary>
    ''' The report windows' own queries (Find_sp) over known documents written as the document
    ''' code writes them, on a fresh copy of the program's empty data file; mostly the total rows.
    ''' </summary>
    Public Class ReportTests
        Implements IDisposable

        ''' <summary>
        ''' The folder of this test's fresh copy of the data file, as TestUi.Fresh_Data("report")
        ''' returns it.
        ''' </summary>
        Private ReadOnly Dir As String
        ''' <summary>
        ''' Every 200 ms the tick closes the first modal window it finds. A modal window runs its
        ''' own message loop, in which the tick still fires, so a box raised by a report cannot hold
        ''' the test. Only one window is closed per tick; any further ones go on later ticks.
        ''' </summary>
        Private ReadOnly Closer As New Timer With {.Interval = 200}

        Public Sub New()

            TestUi.Guard()
            Dir = TestUi.Fresh_Data("report")
            ' The settings are read first, so that the warehouse list and rights set on the next
            ' lines overwrite what was read: only 主仓库, rights to all warehouses, and every right
            ' in the list.
            SysVal_read()
            SysVal_Ck_Info = New String() {"主仓库"}
            OC_Curr_Gh_Ckqx_ALL_Flag = True
            OC_Curr_Gh_Qx = MyYgxx.Mdl_相关函数_员工.Get_ALL_Qx_List()
            AddHandler Closer.Tick, Sub()
                                        For Each f As Form In Application.OpenForms
                                            If f.Modal Then f.Close() : Exit For
                                        Next
                                    End Sub
            ' The closer is started before the products, supplier and customer are added, so any
            ' box those calls raise is closed as well.
            Closer.Start()
            ' SP_Init is called on the record before its fields are filled; P1 and P2 are the only
            ' products the documents below refer to.
            For Each Bh As String In New String() {"P1", "P2"}
                Dim SP As New Class_SP
                SP.SP_Init(SP.Spxx)
                SP.Spxx.Cpbh = Bh : SP.Spxx.Cpmc = "产品" & Bh : SP.Spxx.Dw = "个" : SP.Spxx.Lb = "配件"
                Assert.True(SP.SP_Add("新增"))
            Next
            ' S1/供应商一 and C1/客户一 are the very numbers and names that Add_Dj writes into purchase
            ' and sales documents.
            Dim Gys As New Class_GYS
            Gys.Gysxx.gysbh = "S1" : Gys.Gysxx.gysmc = "供应商一"
            Assert.True(Gys.Gys_Add("新增"))
            Dim Kh As New Class_Kh
            Kh.Khxx.Khbh = "C1" : Kh.Khxx.Khmc = "客户一"
            Assert.True(Kh.KH_Add("新增"))
        End Sub

        ''' <summary>
        ''' Forms are closed first, while the database is still open, and the timer is stopped
        ''' before the connection is closed.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose

            TestUi.Close_Forms()
            Closer.Stop()
            CNmain.Close()
        End Sub

        ''' <summary>
        ''' An approved document as the document code saves it: its header, its lines and, for a
        ''' receipt or delivery, its stock moves (in positive, out negative; a return the other way).
        ''' Lines are (product, quantity, price).
        ''' </summary>
        Private Shared Sub Add_Dj(ByVal Ywlx As String, ByVal Djbh As String, ByVal Th As Boolean, ByVal ParamArray Mx As Object())
            ' Types starting with 销售 belong to customer C1; every other type belongs to supplier
            ' S1.
            Dim Kh As Boolean = Ywlx.StartsWith("销售")
            Dim Dwlx As String = IIf(Kh, "客户", "供应商"), Dwbh As String = IIf(Kh, "C1", "S1"), Dwmc As String = IIf(Kh, "客户一", "供应商一")
            ' One timestamp, between ### markers, is used for the header and for every stock move
            ' of the document.
            Dim Rq As String = "###" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "###"
            Dim Sl As Decimal = 0, Je As Decimal = 0
            ' Sign of the stock move: a purchase is +1 and a purchase return is −1; a sale is −1
            ' and a sales return is +1.
            Dim Sign As Integer = IIf(Kh, -1, 1) * IIf(Th, -1, 1)
            ' Mx is read in triples (product, quantity, price). For example, "P1",2,10,"P2",3,20
            ' gives Sl = 5 and Je = 2×10 + 3×20 = 80.
            For i As Integer = 0 To Mx.Length - 1 Step 3
                Sl += Mx(i + 1) : Je += Mx(i + 1) * Mx(i + 2)
                CNmain.RunSql("insert into 业务单据明细 (业务类型,单据编号,产品编号,数量,单价,金额,已审核) values ('" & Ywlx & "','" & Djbh & "','" & Mx(i) & "'," & Mx(i + 1) & "," & Mx(i + 2) & "," & Mx(i + 1) * Mx(i + 2) & ",true)")
                ' Only types ending in 库单 (receipts and deliveries) write stock moves, so an order
                ' such as 采购订单 leaves stock untouched.
                If Ywlx.EndsWith("库单") Then
                    ' Quantity and amount carry the sign, while the price does not. The return R2
                    ' (P1, 1 × 10) is stored as −1 and −10.
                    CNmain.RunSql("insert into 库存动态表 (业务类型,单据编号,单位类型,单位编号,单位名称,日期,仓库,产品编号,数量,单价,金额) values ('" & Ywlx & "','" & Djbh & "','" & Dwlx & "','" & Dwbh & "','" & Dwmc & "'," & Rq & ",'主仓库','" & Mx(i) & "'," & Sign * Mx(i + 1) & "," & Mx(i + 2) & "," & Sign * Mx(i + 1) * Mx(i + 2) & ")")
                End If
            Next
            ' The header totals are unsigned sums of the lines; a return is told apart only by the
            ' 退货 flag.
            CNmain.RunSql("insert into 业务单据 (业务类型,单据编号,单位类型,单位编号,仓库,日期,合计数量,合计金额,已审核,作废,退货,单据状态) values ('" & Ywlx & "','" & Djbh & "','" & Dwlx & "','" & Dwbh & "','主仓库'," & Rq & "," & Sl & "," & Je & ",true,false," & Th & ",'')")
        End Sub

        ''' <summary>A report's total row (the grid's last row): the named cells as numbers.</summary>
        Private Shared Function Total(ByVal Dgv As DataGridView, ParamArray Cols As String()) As Decimal()
            ' Reads the named cells of the last grid row, which the reports fill with their
            ' totals, as Decimal.
            Return Cols.Select(Function(c) CDec(Dgv.Rows(Dgv.Rows.Count - 1).Cells(c).Value)).ToArray
        End Function

        <Fact>
        Public Sub Purchase_Reports_Total_Receipts_Less_The_Return()
            ' The order D1 (5 × 10 = 50) gives the order columns. Receipt R1 brings 5 pieces worth
            ' 80, and the return R2 takes back 1 piece worth 10. So the receipts net to 4 pieces
            ' and 70.
            Add_Dj("采购订单", "D1", False, "P1", 5D, 10D)
            Add_Dj("采购入库单", "R1", False, "P1", 2D, 10D, "P2", 3D, 20D)
            Add_Dj("采购入库单", "R2", True, "P1", 1D, 10D)
            ' The supplier is chosen through SetBh before Find_sp, so the summary is limited to
            ' S1.
            Dim Hz As New frmreport_spcghzb : Hz.Show() : Hz.Uc_Gys1.SetBh("S1") : Hz.Find_sp()
            Assert.Equal({5D, 50D, 4D, 70D}, Total(Hz.DGV, "订单数量", "订单金额", "入库数量", "入库金额"))
            Dim Mx As New frmreport_spcgmxb : Mx.Show() : Mx.Find_sp()
            Assert.Equal({4D, 70D}, Total(Mx.DGV, "数量", "采购金额"))
            Dim Gh As New frmreport_gysghhzb : Gh.Show() : Gh.Find_sp()
            Assert.Equal({4D, 70D}, Total(Gh.DGV, "采购数量", "采购金额"))
            Dim Gm As New frmreport_gysghmxb : Gm.Show() : Gm.Find_sp()
            Assert.Equal({4D, 70D}, Total(Gm.DGV, "采购数量", "采购金额"))
        End Sub

        <Fact>
        Public Sub Sales_Reports_Total_Deliveries_Less_The_Return()
            ' X1 delivers 4 × 25 = 100 and X2 returns 1 × 25, so every sales report totals 3 and
            ' 75.
            Add_Dj("销售出库单", "X1", False, "P2", 4D, 25D)
            Add_Dj("销售出库单", "X2", True, "P2", 1D, 25D)
            Dim Hz As New frmreport_spxshzb : Hz.Show() : Hz.Uc_kh1.SetBh("C1") : Hz.Find_sp()
            Assert.Equal({3D, 75D}, Total(Hz.DGV, "出库数量", "出库金额"))
            Dim Mx As New frmreport_spxsmxb : Mx.Show() : Mx.Find_sp()
            Assert.Equal({3D, 75D}, Total(Mx.DGV, "数量", "销售金额"))
            Dim Kh As New frmreport_khxshzb : Kh.Show() : Kh.Find_sp()
            Assert.Equal({3D, 75D}, Total(Kh.DGV, "销售数量", "销售金额"))
            ' The first data row of the customer summary is C1, the only customer the documents
            ' use.
            Assert.Equal("C1", Kh.DGV.Rows(0).Cells("客户编号").Value)
            Dim Km As New frmreport_khxsmxb : Km.Show() : Km.Find_sp()
            Assert.Equal({3D, 75D}, Total(Km.DGV, "销售数量", "销售金额"))
        End Sub

        <Fact>
        Public Sub Sales_Summary_Opens_The_Details_Of_The_Chosen_Product()
            ' X1 has two lines, so the details opened for P2 must exclude P1's 2 × 10.
            Add_Dj("销售出库单", "X1", False, "P1", 2D, 10D, "P2", 4D, 25D)
            Dim Hz As New frmreport_spxshzb : Hz.Show() : Hz.Find_sp()
            ' The current cell is moved to P2's row, because the details button opens the details
            ' of the current row's product.
            Hz.DGV.CurrentCell = Hz.DGV.Rows.Cast(Of DataGridViewRow).First(Function(r) "P2".Equals(r.Cells("产品编号").Value)).Cells("出库数量")
            Hz.Btnlookckmx.PerformClick()
            ' Single asserts that exactly one details window was opened; its total, 4 × 25 = 100,
            ' is P2's line alone.
            Dim Mx As frmreport_spxsmxb = Application.OpenForms.OfType(Of frmreport_spxsmxb).Single
            Assert.Equal({4D, 100D}, Total(Mx.DGV, "数量", "销售金额"))
        End Sub

        <Fact>
        Public Sub Sales_Summary_Hides_Cost_And_Profit_Without_The_Purchase_Price_Right()
            ' Removing the purchase-price right and the price-hiding limit must still leave the
            ' sales amount visible, while cost and profit are hidden.
            OC_Curr_Gh_Qx = OC_Curr_Gh_Qx.Where(Function(q) q <> "查看进货价" AndAlso q <> "禁看所有单价金额").ToArray
            Add_Dj("销售出库单", "X1", False, "P2", 4D, 25D)
            Dim Hz As New frmreport_spxshzb : Hz.Show() : Hz.Find_sp()
            Assert.True(Hz.DGV.Columns("出库金额").Visible)
            Assert.False(Hz.DGV.Columns("出库成本").Visible)
            Assert.False(Hz.DGV.Columns("毛利").Visible)
        End Sub

        <Fact>
        Public Sub Daily_Stock_Change_Carries_The_Balance()
            ' P1 comes in 5 and goes out 2. P2 goes out 4 with nothing in, so its balance falls
            ' below zero.
            Add_Dj("采购入库单", "R1", False, "P1", 5D, 10D)
            Add_Dj("销售出库单", "X1", False, "P1", 2D, 20D, "P2", 4D, 20D)
            Dim F As New frmreport_cprbdb : F.Show() : F.Find_sp()
            Dim R As DataGridViewRow = F.DGV.Rows.Cast(Of DataGridViewRow).First(Function(x) x.Cells("产品编号").Value = "P1")
            ' P1's row: nothing before today, 5 in, 2 out, 5 − 2 = 3 at the end of the day.
            Assert.Equal({0D, 5D, 2D, 3D}, {"上日结存", "入库数量", "出库数量", "本日结存"}.Select(Function(c) CDec(R.Cells(c).Value)).ToArray)
            ' Outgoing quantities add up across products: 2 (P1) + 4 (P2) = 6.
            Assert.Equal({5D, 6D}, Total(F.DGV, "入库数量", "出库数量"))
            Dim Hz As New frmreport_cpkchzb : Hz.Show() : Hz.Find_sp()
            ' The period balance across products is 5 − 6 = −1.
            Assert.Equal({5D, 6D, -1D}, Total(Hz.DGV, "本期入库数量", "本期出库数量", "本期结存数量"))
            Dim Mx As New frmreport_spkcmxb : Mx.Show() : Mx.Find_sp()
            Assert.Equal({5D, 6D, -1D}, Total(Mx.DGV, "采购入库", "销售出库", "变动数量"))
        End Sub

        <Fact>
        Public Sub Assembly_List_Totals_Its_Parts_Cost()
            ' K1 is built from 2 of P1 and 3 of P2. With cost prices 5 and 10, its parts cost 2×5
            ' + 3×10 = 40.
            CNmain.RunSql("insert into 产品信息 (产品编号,产品名称,组装) values ('K1','成品一',true)")
            CNmain.RunSql("insert into 产品组装表 (产品编号,组装产品编号,组装数量) values ('K1','P1',2),('K1','P2',3)")
            CNmain.RunSql("update 产品信息 set 成本单价=5 where 产品编号='P1'")
            CNmain.RunSql("update 产品信息 set 成本单价=10 where 产品编号='P2'")
            Dim F As New frmreport_cp_zzqd_find : F.Show() : F.Find_sp()
            Assert.Equal(40D, Total(F.DGV, "成本金额")(0))
            Assert.Equal("K1", F.DGV.Rows(0).Cells("成品编号").Value)
            Dim Cb As New frmreport_cp_zzcb : Cb.Show() : Cb.Find_sp()
            Assert.Equal(40D, CDec(Cb.DGV.Rows(0).Cells("组装成本").Value))
            ' Each part is followed by the products it goes into, with the quantity per product.
            Dim By As New frmreport_cp_by_zz : By.Show() : By.Find_sp()
            ' The grid reads part P1, the product K1 it goes into, a blank row, then the same for
            ' P2.
            Assert.Equal({"P1", "K1", "", "P2", "K1", ""}, By.DGV.Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells("产品编号").Value)).ToArray)
            ' Row 4 is K1 under part P2, which takes 3 of P2 per product.
            Assert.Equal(3D, CDec(By.DGV.Rows(4).Cells("组装率").Value))
        End Sub

        <Fact>
        Public Sub Demand_Changes_And_Order_Progress()
            ' A demand change of +5 from the task and −2 from the issue sum to 3.
            CNmain.RunSql("insert into 需求量变动表 (业务类型,日期,单据编号,产品编号,变动数) values ('生产任务单',###" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "###,'R1','P1',5),('领料出库单',###" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "###,'L1','P1',-2)")
            Dim Xq As New frmreport_cpxqlbdb : Xq.Show() : Xq.Find_sp()
            Assert.Equal(3D, Total(Xq.DGV, "变动数")(0))

            ' Two approved sales orders: one half delivered, one fully delivered.
            For Each D As String() In {New String() {"D1", "10", "4"}, New String() {"D2", "5", "5"}}
                ' Each order header is approved and not voided. The detail line holds the ordered
                ' quantity and the delivered one: D1 has 4 of 10, D2 has 5 of 5.
                CNmain.RunSql("insert into 业务单据 (业务类型,单据编号,单位类型,单位编号,日期,已审核,作废) values ('销售订单','" & D(0) & "','客户','C1',###" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "###,true,false)")
                CNmain.RunSql("insert into 业务单据明细 (业务类型,单据编号,产品编号,数量,已出库数量) values ('销售订单','" & D(0) & "','P1'," & D(1) & "," & D(2) & ")")
            Next
            Dim Jd As New frmreport_ywjdb : Jd.Show() : Jd.Find_sp()
            ' With chkwwc ticked as the window opens, only the unfinished D1 and the total row are
            ' listed. The totals 10, 4, 6 and progress 4/10 = 40% are D1's alone.
            Assert.Equal(2, Jd.DGV.Rows.Count)
            Assert.Equal({10D, 4D, 6D}, Total(Jd.DGV, "订单数量", "完成数量", "未完成数量"))
            Assert.Equal(40D, CDec(Jd.DGV.Rows(0).Cells("完成进度%").Value))
            ' Unticking chkwwc and searching again also lists the finished D2: D1, D2 and the
            ' total row.
            Jd.chkwwc.Checked = False : Jd.Find_sp()
            Assert.Equal(3, Jd.DGV.Rows.Count)
        End Sub

        <Fact>
        Public Sub Reminders_List_Pending_Documents_And_Near_Delivery_Dates()
            Dim Ins As String = "insert into 业务单据 (业务类型,单据编号,单位类型,单位编号,日期,已审核,作废,单据状态,交货日期,合计数量) values "
            ' A1 is the only unapproved document, so it alone is pending. A2 is approved and due
            ' tomorrow; the purchase order A3 is due in 30 days.
            CNmain.RunSql(Ins & "('销售订单','A1','客户','C1',###" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "###,false,false,'','',1)")
            CNmain.RunSql(Ins & "('销售订单','A2','客户','C1',###" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "###,true,false,'','" & Today.AddDays(1).ToString("yyyy-MM-dd") & "',2)")
            CNmain.RunSql(Ins & "('采购订单','A3','供应商','S1',###" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "###,true,false,'','" & Today.AddDays(30).ToString("yyyy-MM-dd") & "',4)")
            Dim Dsh As New frmreport_dsh : Dsh.Show() : Dsh.Find_sp()
            Assert.Equal({"A1"}, Dsh.DGV.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("单据编号").Value.ToString).ToArray)
            Assert.Equal("客户一", Dsh.DGV.Rows(0).Cells("单位名称").Value)
            ' With a 3-day window, A2 (due in 1 day) is listed and A3 (due in 30) is not.
            Dim Tx As New frmreport_TX_jhrq_ywdj : Tx.Show() : Tx.nudTX_jhrq_ywdj_day.Value = 3 : Tx.Find_sp()
            Assert.Equal({"A2"}, Tx.DGV.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("单据编号").Value.ToString).ToArray)
            ' A2's line has 5 ordered and 2 delivered, so 5 − 2 = 3 remains.
            CNmain.RunSql("insert into 业务单据明细 (业务类型,单据编号,产品编号,数量,已出库数量,要求到货日期) values ('销售订单','A2','P1',5,2,'" & Today.AddDays(2).ToString("yyyy-MM-dd") & "')")
            Dim Tc As New frmreport_TX_jhrq_cp : Tc.Show() : Tc.Find_sp()
            Assert.Equal(3D, CDec(Tc.DGV.Rows(0).Cells("剩余数").Value))
            ' 单据状态 counts the approved ones: A2's empty state falls under 其它状态.
            Dim St As New frmreport_dj_state : St.Show() : St.BtnFind.PerformClick()
            ' A1 is unapproved and not counted, which leaves A2 as the single sales order under
            ' 其它状态.
            Assert.Equal(1, St.DGV.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("业务类型").Value = "销售订单").Cells("其它状态").Value)
        End Sub

        <Fact>
        Public Sub Document_History_And_Operator_Work_List_Read_The_Operation_Log()
            ' Three log entries: H1 is saved and then approved, and H2 of another type is saved.
            MyProg.Mdl_公共子程序.Dj_Operation_History_Add("销售订单", "H1", "保存", "")
            MyProg.Mdl_公共子程序.Dj_Operation_History_Add("销售订单", "H1", "审核", "")
            MyProg.Mdl_公共子程序.Dj_Operation_History_Add("采购订单", "H2", "保存", "")
            ' The history window is built for one document and is read without being shown. Its
            ' rows must list H1's events in the order they were logged.
            Using F As New frmreport_dj_history("销售订单", "H1")
                F.Find_sp()
                Assert.Equal({"保存", "审核"}, F.DGV.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("事件").Value.ToString).ToArray)
            End Using
            Dim W As New frmreport_yg_work_rec : W.Show()
            ' Filtering the work list by 采购订单 leaves only H2's entry.
            W.cmbywlx.Text = "采购订单" : W.Find_sp()
            Assert.Equal(1, W.DGV.Rows.Count)
        End Sub
    End Class
End Namespace
