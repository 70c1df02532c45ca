' Administration form for one business document type, whose name is held in Ywlx and passed to
' every shared helper. disp_state fills the pending-count links, the today, three-day and
' seven-day counters and the pending grid. It runs on load, on reload (button or F2) and after a
' successful receive. Tabs embed a search form on first visit, and a special tab closes the whole
' form.
Imports lanrinia.MyYgxx
Imports lanrinia.MyState
Imports lanrinia.MainWindow_Menu

Public Class frmyw_xsckd_admin
    ''' <summary>
    ''' Document-type key shared by every helper call, so the whole form reports on one type only.
    ''' </summary>
    Dim Ywlx As String = "销售出库单"
    Public Sub New()
        InitializeComponent()
        ' The permission name is the type plus a fixed suffix; if the check fails the form closes
        ' itself during construction.
        If OC_Check_Ygqx(Ywlx & "_查看单据", True, "") = False Then '员工权限参数为true时提示
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Returns False after showing the error message when any helper throws; the Load and reload
    ''' handlers ignore the result.
    ''' </summary>
    Private Function disp_state() As Boolean
        Try
            llbwwcdj.Text = Get_Djnum_NO_WC(Ywlx).ToString
            llbdshdj.Text = Get_Djnum_DSH(Ywlx).ToString
            Dim timefrom, timeto As DateTime
            timefrom = Now
            timeto = Now
            ' Each window runs from 00:00:00 of its first day to 23:59:59 today. The strings are
            ' converted to DateTime implicitly, so they must parse under OC_format_Date.
            timefrom = Now.ToString(OC_format_Date) & " 00:00:00"
            ' timeto is set only here and is reused as the end of all three windows below.
            timeto = Now.ToString(OC_format_Date) & " 23:59:59"
            llb1new.Text = Get_Djnum_Time_NewAdd(Ywlx, timefrom, timeto).ToString
            llb1sh.Text = Get_Djnum_Time_SH(Ywlx, timefrom, timeto).ToString
            llb1wc.Text = Get_Djnum_Time_WC(Ywlx, timefrom, timeto).ToString

            ' AddDays(-2) makes the window span three calendar days including today, e.g. on the
            ' 10th it runs from the 8th 00:00:00 to the 10th 23:59:59.
            timefrom = Now.AddDays(-2).ToString(OC_format_Date) & " 00:00:00"
            llb3new.Text = Get_Djnum_Time_NewAdd(Ywlx, timefrom, timeto).ToString
            llb3sh.Text = Get_Djnum_Time_SH(Ywlx, timefrom, timeto).ToString
            llb3wc.Text = Get_Djnum_Time_WC(Ywlx, timefrom, timeto).ToString

            ' AddDays(-6) gives seven calendar days, e.g. on the 10th from the 4th to the 10th.
            timefrom = Now.AddDays(-6).ToString(OC_format_Date) & " 00:00:00"
            llb7new.Text = Get_Djnum_Time_NewAdd(Ywlx, timefrom, timeto).ToString
            llb7sh.Text = Get_Djnum_Time_SH(Ywlx, timefrom, timeto).ToString
            llb7wc.Text = Get_Djnum_Time_WC(Ywlx, timefrom, timeto).ToString
            dgvupyw_load(dgvupyw, Ywlx)

            Return True
        Catch ex As Exception
            MessageBox.Show("显示状态失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
    Private Sub btnupywlookdj_Click(sender As System.Object, e As System.EventArgs) Handles btnupywlookdj.Click,
        dgvupyw.DoubleClick
        Look_Dj(dgvupyw)
    End Sub
    Private Sub btnrec_Click(sender As System.Object, e As System.EventArgs) Handles btnrec.Click
        ' The counters and grid are refreshed only when the receive helper reports success.
        If Rec_sendmessage(dgvupyw) = True Then
            disp_state()
        End If
    End Sub
    Private Sub frmyw_scrwd_Find_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                ' F2 does nothing while the reload button is hidden or disabled.
                If btnreload.Visible = True And btnreload.Enabled = True Then
                    btnreload_Click(Me, Nothing)
                End If
        End Select
    End Sub
    Private Sub btnreload_Click(sender As System.Object, e As System.EventArgs) Handles btnreload.Click
        disp_state()
    End Sub
    ''' <summary>
    ''' Embeds a form as a child control; TopLevel must be False before adding, since Windows Forms
    ''' rejects a top-level form inside a container.
    ''' </summary>
    Private Sub Add_Frm_To_Set(ByRef Tb As TabPage, ByRef f As Form)
        f.WindowState = FormWindowState.Normal
        f.ControlBox = False
        f.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        f.Dock = System.Windows.Forms.DockStyle.Fill
        f.TopLevel = False
        Tb.Controls.Add(f)
        f.Show()
    End Sub
    Private Sub TabControl1_Click(sender As System.Object, e As System.EventArgs) Handles TabControl1.Click
        ' Clicking this tab closes the form, so the tab acts as a close button.
        If TabControl1.SelectedTab.Name = TabPage_close.Name Then
            Me.Close()
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        LBmain.Text = TabControl1.SelectedTab.Text
        ' The search form is created only when the tab is still empty, so later visits reuse the
        ' same instance and keep its state.
        If TabControl1.SelectedTab.Controls.Count = 0 Then
            Dim frm As frmyw_xsckd_find
            Select Case TabControl1.SelectedTab.Name
                Case TabPage_find.Name
                    frm = New frmyw_xsckd_find
                    ' Skips embedding when construction left the form disposed.
                    If frm Is Nothing OrElse frm.IsDisposed Then
                        Exit Sub
                    End If
                    frm.Panmain.Visible = False
                    Add_Frm_To_Set(TabControl1.SelectedTab, frm)
                    frm.Find_SP_Window_FLag_SetAndRet = False
            End Select
        End If
    End Sub

    Private Sub llbdshdj_LinkClicked(sender As System.Object,
                                     e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles _
                                         llbdshdj.LinkClicked, _
                                         llbwwcdj.LinkClicked, _
                                         llb1new.LinkClicked, _
                                         llb1sh.LinkClicked, _
                                         llb1wc.LinkClicked, _
                                         llb3new.LinkClicked, _
                                         llb3sh.LinkClicked, _
                                         llb3wc.LinkClicked, _
                                         llb7new.LinkClicked, _
                                         llb7sh.LinkClicked, _
                                         llb7wc.LinkClicked
        ' The sender's control name tells the helper which counter was clicked.
        Disp_djnum_window(Ywlx, CType(sender, LinkLabel).Name)
    End Sub
    Private Sub btnsendmessage_Click(sender As System.Object, e As System.EventArgs) Handles btnsendmessage.Click
        Menu_推送消息(Ywlx)
    End Sub
    Private Sub frmyw_scrwd_admin_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        disp_state()
    End Sub

    Private Sub btnaddnew_Click(sender As System.Object, e As System.EventArgs) Handles btnaddnew.Click
        Menu_销售出库()
    End Sub

    Private Sub btnaddth_Click(sender As System.Object, e As System.EventArgs) Handles btnaddth.Click
        Menu_销售退货()
    End Sub

    Private Sub btndisprechistory_Click(sender As System.Object, e As System.EventArgs) Handles btndisprechistory.Click
        ' Loads the history grid for this document type only.
        dgvhistory_load(Ywlx)
    End Sub
End Class
