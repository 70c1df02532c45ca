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
        Private ReadOnly Closer As New Timer With {.Interval = 200}
        Private ReadOnly Old_Kcbz As Integer = LOA_Int_xskcbztx

        Public Sub New()
            Dim Exe_Dir As String = IO.Path.GetDirectoryName(GetType(frmyw_zcd).Assembly.Location)
            Dir = IO.Path.Combine(IO.Path.GetTempPath(), "lanrinia_stock_" & Guid.NewGuid.ToString("N"))
            IO.Directory.CreateDirectory(Dir)
            IO.File.Copy(IO.Path.Combine(Exe_Dir, "kcdb_emp.mdb"), IO.Path.Combine(Dir, "kcdb.mdb"))
            LOC_Str_DbType = "access"
            CNmain.OpenDb("access", IO.Path.Combine(Dir, "kcdb.mdb"), "", Mdb_Pass, "")
            SysVal_Ck_Info = New String() {"主仓库", "分仓库"}
            OC_Curr_Gh_Ckqx_ALL_Flag = True
            OC_Curr_Gh_Qx = MyYgxx.Mdl_相关函数_员工.Get_ALL_Qx_List()
            AddHandler Closer.Tick, Sub()
                                        For Each f As Form In Application.OpenForms
                                            If TypeOf f Is Frmdjsavetype_select Then
                                                CType(f, Frmdjsavetype_select).Btnzs.PerformClick() : Exit For
                                            End If
                                            ' The assembly dialog: parts and kits in 主仓库, documents saved approved.
                                            If TypeOf f Is frmzzyl_select_kh_ck Then
                                                Dim S As frmzzyl_select_kh_ck = f
                                                S.cmbck.Text = "主仓库" : S.optsave_sh.Checked = True : S.BtnSave.PerformClick() : Exit For
                                            End If
                                            If f.Modal Then f.Close() : Exit For
                                        Next
                                    End Sub
            Closer.Start()
            For Each Bh As String In New String() {"P1", "P2"}
                Dim SP As New Class_SP
                SP.SP_Init(SP.Spxx)
                SP.Spxx.Cpbh = Bh : SP.Spxx.Cpmc = "产品" & Bh : SP.Spxx.Dw = "个" : SP.Spxx.Lb = "配件"
                SP.Spxx.KcXx = 20
                Assert.True(SP.SP_Add("新增"))
            Next
            Assert.True(New Class_SP().SP_Set_QCSL("P2", "主仓库", 10, True))
            write_sysinfo_simp_para("期初建帐", "0")
            Dim Gys As New Class_GYS
            Gys.Gysxx.gysbh = "S1" : Gys.Gysxx.gysmc = "加工厂一"
            Assert.True(Gys.Gys_Add("新增"))
            Dim Kh As New Class_Kh
            Kh.Khxx.Khbh = "C1" : Kh.Khxx.Khmc = "客户一"
            Assert.True(Kh.KH_Add("新增"))
            MyYgxx.Mdl_相关函数_员工.Yg_Exec("insert into 员工信息 (工号,姓名,用户组,密码,有效) values (?,?,?,?,?)", "T01", "张三", "", "", True)
            Mdl_填充.SysVal_read()
            ' The warehouse list is set after the lists are read, as the program's settings would hold it.
            SysVal_Ck_Info = New String() {"主仓库", "分仓库"}
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            LOA_Int_xskcbztx = Old_Kcbz
            Closer.Stop()
            CNmain.Close()
        End Sub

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

        Private Shared Function Kcsl(ByVal Cpbh As String, Optional ByVal Ck As String = "主仓库", Optional ByVal Val_Type As Integer = 0) As Decimal
            Return New Class_SP().Get_SP_KCSL(Cpbh, Ck, Val_Type)
        End Function

        <Fact>
        Public Sub Transfer_Moves_Stock_Between_Warehouses_And_Unapproval_Moves_It_Back()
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

            Assert.True(New frmyw_zcd(True).DJ_CxSH(Djbh, False))
            Assert.Equal(10D, Kcsl("P2"))
            Assert.Equal(0D, Kcsl("P2", "分仓库"))
        End Sub

        <Fact>
        Public Sub Loss_Report_Moves_Stock_Into_The_Loss_Count()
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
        Public Sub Conversion_Consumes_One_Product_And_Makes_Another()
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
            Dim Old As Decimal = New Class_SP().Get_Sp_Dj("P2", "成本单价")
            Dim F As New frmyw_chtjd(True)
            Assert.True(F.Set_Window_Work_State("新增"))
            F.Show()
            F.cmbck.Text = "主仓库"
            F.CmbJsr.SetGh("T01")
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
            L.txtscrwdh.Text = Rwd
            L.导入增加行(0, Line("P2", 4), False)
            Dim Lld As String = L.TxtDjbh.Text
            L.BtnSave.PerformClick()
            L.Close()
            Assert.True(Ywdj_Read_State(Lld, "领料出库单", "已审核"))
            Assert.Equal(6D, Kcsl("P2"))
        End Sub

        <Fact>
        Public Sub Outsourced_Receipt_Raises_Stock_And_The_Workers_Payable()
            Dim F As New frmyw_wjgrkd(True)
            Assert.True(F.Set_Window_Work_State("新增"))
            F.Show()
            F.Uc_Gys1.SetBh("S1")
            F.cmbck.Text = "主仓库"
            F.CmbJsr.SetGh("T01")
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

            F.DGVCP.Rows(0).Cells("数量").Value = 3D
            F.Btnyl.PerformClick()
            For Each R As DataGridViewRow In F.DGVkcyl.Rows
                R.Cells("进出仓库名称").Value = "主仓库"
            Next
            F.Btnzzcp.PerformClick()
            F.Close()
            Assert.Equal(3D, Kcsl("K1"))
            Assert.Equal(7D, Kcsl("P2"))
        End Sub

    End Class

End Namespace
