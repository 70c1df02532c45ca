' Embeds report forms into the pages of Tabcpjd the first time each page is selected,
' pre-filtering them to the document number in TxtDjbh. Each report form is built, configured,
' then handed to Add_Frm_To_Set, which turns it into a borderless child that fills its tab page. A
' context-menu handler passes the DGV grid to Sp.lookdocpic.
Imports lanrinia.MyVal
Imports lanrinia.FrmMDIMain
Imports lanrinia.MyClass
Partial Public Class frmyw_scrwd
    Inherits System.Windows.Forms.Form

    Private Sub Tabcpjd_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tabcpjd.SelectedIndexChanged
        LBmain.Text = Tabcpjd.SelectedTab.Text
        ' The page is filled only while it has no controls, so later selections reuse the embedded
        ' form and keep the document number it was given then.
        If Tabcpjd.SelectedTab.Controls.Count = 0 Then
            Select Case Tabcpjd.SelectedTab.Name
                Case TabPage_gxwl_hz.Name
                    Dim f As New frmreport_gxwl_hzb
                    If f Is Nothing OrElse f.IsDisposed Then Return
                    f.txtscrwdh.Text = TxtDjbh.Text
                    f.DTPrq1.Value = OC_Min_Date
                    f.DTPrq2.Value = OC_Max_Date
                    f.chkhide_no_sl.Checked = True
                    f.Pan_find.Visible = False
                    f.Panmain.Visible = False
                    Add_Frm_To_Set(Tabcpjd.SelectedTab, f)
                Case TabPage_gxwl_mx.Name
                    Dim f As New frmreport_gxwl_mxb
                    If f Is Nothing OrElse f.IsDisposed Then Return
                    f.txtscrwdh.Text = TxtDjbh.Text
                    f.DTPrq1.Value = OC_Min_Date
                    f.DTPrq2.Value = OC_Max_Date
                    f.Pan_find.Visible = False
                    f.Panmain.Visible = False
                    Add_Frm_To_Set(Tabcpjd.SelectedTab, f)
            End Select
        End If
    End Sub
    Private Sub Add_Frm_To_Set(ByRef Tb As TabPage, ByRef f As Form)
        f.WindowState = FormWindowState.Normal
        f.ControlBox = False
        f.FormBorderStyle = FormBorderStyle.None
        f.Dock = DockStyle.Fill
        ' TopLevel must be False before Controls.Add, because adding a top-level form to a control
        ' raises an ArgumentException.
        f.TopLevel = False
        Tb.Controls.Add(f)
        f.Show()
    End Sub
    Private Sub 查看产品图片ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 查看产品图片ToolStripMenuItem.Click
        Sp.lookdocpic(DGV, True)
    End Sub
End Class
