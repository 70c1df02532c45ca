' A dashboard form for the single document type held in Ywlx. The constructor checks permission
' first. On load, disp_state fills link labels with counts for today, the last three days and the
' last seven days, and refills the grid. Buttons, F2 and the link labels all pass Ywlx on to
' shared helpers. Tab pages host embedded forms, each created the first time its page is selected.
Imports lanrinia.MyYgxx
Imports lanrinia.MyState
Imports lanrinia.MainWindow_Menu

Public Class frmyw_wtwjgd_admin
    Dim Ywlx As String = "委托外加工单"
    Public Sub New()
        InitializeComponent()
        ' If the permission check returns False, the form closes itself and the constructor
        ' returns early.
        If OC_Check_Ygqx(Ywlx & "_查看单据", True, "") = False Then
            Me.Close()
            Exit Sub
        End If
    End Sub

    Private Function disp_state() As Boolean
        Dim dt1, dt2 As Date
        ' Any exception from a helper shows one message and makes the function return False.
        ' Labels filled before the failure keep their new values.
        Try
            Me.llbwwcdj.Text = Get_Djnum_NO_WC(Ywlx).ToString
            Me.llbdshdj.Text = Get_Djnum_DSH(Ywlx).ToString


            dt1 = Now
            dt2 = Now
            '显示今日
            dt1 = Now.ToString(OC_format_Date) & " 00:00:00"
            dt2 = Now.ToString(OC_format_Date) & " 23:59:59"
            Me.llb1new.Text = Get_Djnum_Time_NewAdd(Ywlx, dt1, dt2).ToString
            Me.llb1sh.Text = Get_Djnum_Time_SH(Ywlx, dt1, dt2).ToString
            Me.llb1wc.Text = Get_Djnum_Time_WC(Ywlx, dt1, dt2).ToString
            '显示最近三天
            dt1 = Now.AddDays(-2).ToString(OC_format_Date) & " 00:00:00"
            Me.llb3new.Text = Get_Djnum_Time_NewAdd(Ywlx, dt1, dt2).ToString
            Me.llb3sh.Text = Get_Djnum_Time_SH(Ywlx, dt1, dt2).ToString
            Me.llb3wc.Text = Get_Djnum_Time_WC(Ywlx, dt1, dt2).ToString
            '显示最近7天
            dt1 = Now.AddDays(-6).ToString(OC_format_Date) & " 00:00:00"
            Me.llb7new.Text = Get_Djnum_Time_NewAdd(Ywlx, dt1, dt2).ToString
            Me.llb7sh.Text = Get_Djnum_Time_SH(Ywlx, dt1, dt2).ToString
            Me.llb7wc.Text = Get_Djnum_Time_WC(Ywlx, dt1, dt2).ToString

            dgvupyw_load(Me.dgvupyw, Ywlx)
            Return True
        Catch ex As Exception
            MessageBox.Show("显示状态失败!" & vbCrLf & ex.Message)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' The button click and a double-click on the grid share this handler, and both open the
    ''' document selected in dgvupyw.
    ''' </summary>
    Private Sub btnupywlookdj_Click(sender As System.Object, e As System.EventArgs) Handles btnupywlookdj.Click, dgvupyw.DoubleClick
        Look_Dj(Me.dgvupyw)
    End Sub

    Private Sub btnrec_Click(sender As System.Object, e As System.EventArgs) Handles btnrec.Click
        ' The counts are refreshed only when Rec_sendmessage reports success.
        If Rec_sendmessage(Me.dgvupyw) = True Then
            disp_state()
        End If

    End Sub

    Private Sub frmyw_scrwd_Find_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                ' F2 reloads only while the reload button is visible and enabled. Nothing is
                ' passed for the event args, which the handler does not read.
                If Me.btnreload.Visible = True And Me.btnreload.Enabled = True Then Me.btnreload_Click(Me, Nothing)
        End Select
    End Sub
    Private Sub btnreload_Click(sender As System.Object, e As System.EventArgs) Handles btnreload.Click
        disp_state()
    End Sub

    Private Sub Add_Frm_To_Set(ByRef Tb As TabPage, ByRef f As Form)
        '载入tab窗体
        f.WindowState = System.Windows.Forms.FormWindowState.Normal
        f.ControlBox = False
        f.FormBorderStyle = FormBorderStyle.None
        f.Dock = DockStyle.Fill
        ' A form must stop being top-level before it can be added as a child control of the tab
        ' page.
        f.TopLevel = False
        Tb.Controls.Add(f)
        f.Show()
    End Sub

    Private Sub TabControl1_Click(sender As System.Object, e As System.EventArgs) Handles TabControl1.Click
        ' Selecting the close tab closes the whole form rather than showing a page.
        If TabControl1.SelectedTab.Name = TabPage_close.Name Then
            Me.Close()
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Me.LBmain.Text = TabControl1.SelectedTab.Text
        Dim frm1 As frmyw_wtwjgd_find
        ' A page with no controls has not been loaded yet, so its form is created only on the
        ' first selection and reused after that.
        If TabControl1.SelectedTab.Controls.Count = 0 Then
            Select Case TabControl1.SelectedTab.Name
                Case TabPage_find.Name
                    frm1 = New frmyw_wtwjgd_find
                    ' This skips embedding if the new form closed itself while it was being
                    ' constructed.
                    If frm1 Is Nothing OrElse frm1.IsDisposed = True Then Exit Sub
                    frm1.Panmain.Visible = False
                    Add_Frm_To_Set(TabControl1.SelectedTab, frm1)
                    frm1.Find_SP_Window_FLag_SetAndRet = False
            End Select
        End If
    End Sub


    Private Sub llbdshdj_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbdshdj.LinkClicked, llb7wc.LinkClicked, llbwwcdj.LinkClicked, llb1wc.LinkClicked, llb3wc.LinkClicked, llb7sh.LinkClicked, llb1sh.LinkClicked, llb3sh.LinkClicked, llb7new.LinkClicked, llb1new.LinkClicked, llb3new.LinkClicked
        ' One handler serves all eleven count labels. The clicked label's name tells
        ' Disp_djnum_window which count to list.
        Disp_djnum_window(Ywlx, CType(sender, LinkLabel).Name)
    End Sub

    Private Sub btnsendmessage_Click(sender As System.Object, e As System.EventArgs) Handles btnsendmessage.Click
        Menu_推送消息(Ywlx)
    End Sub

    Private Sub frmyw_scrwd_admin_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        disp_state()

    End Sub

    Private Sub btnaddnew_Click(sender As System.Object, e As System.EventArgs) Handles btnaddnew.Click
        Menu_委托外加工单()
    End Sub


    Private Sub btndisprechistory_Click(sender As System.Object, e As System.EventArgs) Handles btndisprechistory.Click
        dgvhistory_load(Ywlx)

    End Sub

End Class
