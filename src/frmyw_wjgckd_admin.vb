' Shows an admin dashboard for the document type held in Ywlx. disp_state runs on load, on the
' reload button and on F2. It fills link labels with counts of unfinished documents and documents
' awaiting review, plus counts of new, reviewed and completed documents for today, the last three
' days and the last seven days, then reloads the dgvupyw grid. Clicking any count label opens a
' list keyed by that label's name. The find tab embeds a find form the first time it is selected.
Imports lanrinia.MyState.Mdl_state
Imports lanrinia.MainWindow_Menu.Mdl_MainWindow_Menu

Public Class frmyw_wjgckd_admin
    Dim Ywlx As String = "外加工出库单"
    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(Ywlx & "_查看单据", True, "") Then Me.Close() : Exit Sub

    End Sub
    ''' <summary>
    ''' Returns False and shows the error if any query throws; labels filled before the failure keep
    ''' their new values.
    ''' </summary>
    Private Function disp_state() As Boolean
        Try
            llbwwcdj.Text = Get_Djnum_NO_WC(Ywlx)
            llbdshdj.Text = Get_Djnum_DSH(Ywlx)

            Dim time_begin As Date = Now, time_end As Date = Now
            ' Today's window runs from 00:00:00 to 23:59:59, and the strings are converted to Date
            ' on assignment.
            time_begin = Now.ToString(OC_format_Date) & " 00:00:00" : time_end = Now.ToString(OC_format_Date) & " 23:59:59"
            llb1new.Text = Get_Djnum_Time_NewAdd(Ywlx, time_begin, time_end)
            llb1sh.Text = Get_Djnum_Time_SH(Ywlx, time_begin, time_end)
            llb1wc.Text = Get_Djnum_Time_WC(Ywlx, time_begin, time_end)

            ' time_end still holds today's 23:59:59, so going back two days covers three calendar
            ' days; for example, on the 10th this counts from the 8th 00:00:00 to the 10th
            ' 23:59:59.
            time_begin = Now.AddDays(-2).ToString(OC_format_Date) & " 00:00:00"
            llb3new.Text = Get_Djnum_Time_NewAdd(Ywlx, time_begin, time_end)
            llb3sh.Text = Get_Djnum_Time_SH(Ywlx, time_begin, time_end)
            llb3wc.Text = Get_Djnum_Time_WC(Ywlx, time_begin, time_end)

            ' Going back six days gives a seven-day window with the same end time.
            time_begin = Now.AddDays(-6).ToString(OC_format_Date) & " 00:00:00"
            llb7new.Text = Get_Djnum_Time_NewAdd(Ywlx, time_begin, time_end)
            llb7sh.Text = Get_Djnum_Time_SH(Ywlx, time_begin, time_end)
            llb7wc.Text = Get_Djnum_Time_WC(Ywlx, time_begin, time_end)

            dgvupyw_load(dgvupyw, Ywlx)

            Return True
        Catch ex As Exception
            MessageBox.Show("显示状态失败!" & vbCrLf & ex.Message) : Return False
        End Try
    End Function
    Private Sub btnupywlookdj_Click(sender As Object, e As EventArgs) Handles btnupywlookdj.Click, dgvupyw.DoubleClick
        Look_Dj(dgvupyw)
    End Sub

    Private Sub btnrec_Click(sender As Object, e As EventArgs) Handles btnrec.Click
        ' The dashboard refreshes only when Rec_sendmessage returns True.
        If Rec_sendmessage(dgvupyw) Then disp_state()
    End Sub

    Private Sub frmyw_scrwd_Find_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Dim fag As Keys = e.KeyCode
        Select Case fag
            Case Keys.F2
                ' F2 acts only while the reload button is visible and enabled.
                If btnreload.Visible And btnreload.Enabled Then btnreload_Click(Me, Nothing)
        End Select
    End Sub

    Private Sub btnreload_Click(sender As Object, e As EventArgs) Handles btnreload.Click
        disp_state()
    End Sub
    ''' <summary>
    ''' Embeds a form as a borderless child that fills the tab page; TopLevel must be False before
    ''' the form is added to Controls, since a top-level form cannot be a child control.
    ''' </summary>
    Private Sub Add_Frm_To_Set(ByRef Tb As TabPage, ByRef f As Form)
        f.WindowState = FormWindowState.Normal
        f.ControlBox = False
        f.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        f.Dock = DockStyle.Fill
        f.TopLevel = False
        Tb.Controls.Add(f)
        f.Show()
    End Sub

    ''' <summary>
    ''' Handles Click rather than selection change, so choosing the close tab closes the whole form.
    ''' </summary>
    Private Sub TabControl1_Click(sender As Object, e As EventArgs) Handles TabControl1.Click
        Select Case TabControl1.SelectedTab.Name
            Case TabPage_close.Name
                Me.Close()
        End Select
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        LBmain.Text = TabControl1.SelectedTab.Text

        ' Builds the embedded form only while the tab is still empty, so returning to the tab
        ' reuses the existing one.
        If TabControl1.SelectedTab.Controls.Count = 0 Then
            Select Case TabControl1.SelectedTab.Name

                Case TabPage_find.Name
                    Dim frmFindAlter = New frmyw_wjgckd_find
                    If frmFindAlter Is Nothing OrElse frmFindAlter.IsDisposed Then Exit Sub
                    frmFindAlter.Panmain.Visible = False
                    Add_Frm_To_Set(TabControl1.SelectedTab, frmFindAlter)
                    frmFindAlter.Find_SP_Window_FLag_SetAndRet = False
            End Select

        End If

    End Sub


    Private Sub llbdshdj_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llbdshdj.LinkClicked, llbwwcdj.LinkClicked, llb7new.LinkClicked, llb1new.LinkClicked, llb3new.LinkClicked, llb3sh.LinkClicked, llb1sh.LinkClicked, llb7sh.LinkClicked, llb3wc.LinkClicked, llb1wc.LinkClicked, llb7wc.LinkClicked
        ' One handler serves all eleven count labels; the clicked label's name tells the callee
        ' which count to list.
        Disp_djnum_window(Ywlx, CType(sender, LinkLabel).Name)
    End Sub

    Private Sub btnsendmessage_Click(sender As Object, e As EventArgs) Handles btnsendmessage.Click
        Menu_推送消息(Ywlx)
    End Sub

    Private Sub frmyw_scrwd_admin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        disp_state()
    End Sub

    Private Sub btnaddnew_Click(sender As Object, e As EventArgs) Handles btnaddnew.Click
        Menu_外加工出库()
    End Sub

    Private Sub btnaddth_Click(sender As Object, e As EventArgs) Handles btnaddth.Click
        Menu_外加工出库退货()
    End Sub

    Private Sub btndisprechistory_Click(sender As Object, e As EventArgs) Handles btndisprechistory.Click
        ' The history grid loads only on demand, not as part of disp_state.
        dgvhistory_load(Ywlx)
    End Sub
End Class
