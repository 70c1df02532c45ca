Imports lanrinia
Imports lanrinia.MyRunTimes
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单

Namespace lanrinia.Tests
    Public Class MoneyScratch
        Inherits MoneyTests

        Private Shared Sub L(ByVal s As String)
            IO.File.AppendAllText("/tmp/money_dlg.log", "### " & s & vbLf)
        End Sub

        <Fact>
        Public Sub Scratch_Admin_Void_Jz()
            MoneyTests.End_Opening()
            Dim Zc As String = Fee_Or_Income(New frmyw_fyzc(True), "费用类别", {"办公费"}, {30D})
            L("cash after fee " & Cash())
            Using A As New frmyw_fyzc_admin
                A.Show()
                A.TabControl1.SelectedTab = A.TabPage_find
                L("admin ok tabs=" & A.TabPage_find.Controls.Count)
            End Using
            Using A As New frmyw_qtsr_admin
                A.Show()
                A.TabControl1.SelectedTab = A.TabPage_find
                L("qadmin ok tabs=" & A.TabPage_find.Controls.Count)
            End Using
            Using F As New frmyw_fyzc(True)
                F.Show()
                L("zf " & F.Dj_ZF(Zc) & " cash " & Cash())
                L("cxzf " & F.Dj_CXZF(Zc) & " cash " & Cash())
            End Using
            ' customer fee then receipt
            Dim Cf As New frmyw_fyzc(True)
            Cf.Show()
            Cf.Optdwtype_kh.Checked = True
            Cf.Uc_kh1.SetBh("C1")
            Fee_Or_Income(Cf, "费用类别", {"运输费"}, {10D})
            L("kh ysk after fee " & New Class_Kh().Get_kh_Ysk("C1"))
            Sell_Or_Buy(True, 1, 20)
            Dim S As New frmyw_sk
            S.Show()
            S.Uc_kh1.SetBh("C1")
            S.chkdisp_all.Checked = True
            S.btndisp.PerformClick()
            L("sk rows all " & S.DGV.Rows.Count)
            S.chkdisp_all.Checked = False
            S.btndisp.PerformClick()
            L("sk rows " & S.DGV.Rows.Count)
            S.选取所有行ToolStripMenuItem1.PerformClick()
            L("sk hj " & S.txthjsk.Text)
            S.cmbjsfs.Text = "现金"
            S.BtnSave.PerformClick()
            S.Close()
            L("kh ysk after sk " & New Class_Kh().Get_kh_Ysk("C1") & " cash " & Cash())
            ' prepaid payment
            Advance(False, 100)
            Sell_Or_Buy(False, 1, 40)
            Dim P As New frmyw_fk
            P.Show()
            P.Uc_Gys1.SetBh("S1")
            P.btndisp.PerformClick()
            P.选取所有行ToolStripMenuItem1.PerformClick()
            P.cmbjsfs.Text = "现金"
            P.BtnSave.PerformClick()
            P.Close()
            Dim Zje, Fk, Yf, Qk As Decimal
            Call New Class_GYS().Get_Gys_Je("S1", Zje, Fk, Yf, Qk)
            L("gys after fk zje " & Zje & " fk " & Fk & " yf " & Yf & " qk " & Qk & " cash " & Cash())
            ' dk flag window on the sale
            Dim Xs As String = Val("select max(单据编号) from 业务单据 where 业务类型='销售出库单'").ToString
            L("dk " & Chg_Dj_DK_and_FP_Window({Xs}, "销售出库单"))
            ' jz twice and delete
            Using J As New frmjz(True)
                J.Show()
                J.NudYear.Value = Today.AddMonths(-2).Year
                J.NudMonth.Value = Today.AddMonths(-2).Month
                J.BtnJz.PerformClick()
                L("jz1 " & MyProg.Mdl_公共子程序.Get_Up_Jz_Date())
                J.BtnJz.PerformClick()
                L("jz2 " & MyProg.Mdl_公共子程序.Get_Up_Jz_Date())
                J.BtnJz.PerformClick()
                L("jz3 " & MyProg.Mdl_公共子程序.Get_Up_Jz_Date() & " kh " & Val("select 结余金额 from 结帐表_客户 where 客户编号='C1' order by 结帐日期 desc").ToString & " ysk " & New Class_Kh().Get_kh_Ysk("C1", Today.AddDays(1)))
                J.BtnDel.PerformClick()
                L("del " & MyProg.Mdl_公共子程序.Get_Up_Jz_Date())
            End Using
            Using R As New frmreport_khysmx
                R.Show()
                R.Uc_kh1.SetBh("C1")
                R.chkdisp_djmx.Checked = True
                R.BtnFind.PerformClick()
                L("khysmx rows " & R.DGV.Rows.Count)
            End Using
        End Sub
    End Class
End Namespace
