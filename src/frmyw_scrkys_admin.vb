''' <summary>
''' Shows an admin dashboard for the business type in Ywlx ("生产验收单"): document counts in link
''' labels, a grid of pending items, and tab pages. The constructor checks the viewing permission
''' first and closes the form if it is refused. On Load, on the reload button and on F2, disp_state
''' asks MyState.Mdl_state for counts over today, the last three days and the last seven days, each
''' window ending at today's 23:59:59. The find form is built only when its tab is first opened and
''' is embedded in that tab, and selecting the close tab closes this form.
''' </summary>
Public Class frmyw_scrkys_admin
    Dim Ywlx As String = "生产验收单"
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(Ywlx & "_查看单据", True, "") = False Then
            Me.Close()
            Return
        End If
    End Sub

    ''' <summary>
    ''' Returns True only if every count and the grid loaded. Any exception shows a message and
    ''' returns False, so labels set before the failure keep their new values and later ones keep
    ''' their old values.
    ''' </summary>
    Private Function disp_state() As Boolean

        Try

            '待完成
            llbwwcdj.Text = MyState.Mdl_state.Get_Djnum_NO_WC(Ywlx).ToString()
            llbdshdj.Text = MyState.Mdl_state.Get_Djnum_DSH(Ywlx).ToString()

            '当日的开始时间和截至时间
            Dim dtbegin, dtend As Date
            dtbegin = Now
            dtend = Now
            ' The date text plus a time is converted to Date implicitly, so it must parse under
            ' the current culture. Today runs from 00:00:00 to 23:59:59.
            dtbegin = Now.ToString(Mdl_全局变量.OC_format_Date) & " 00:00:00"
            dtend = Now.ToString(Mdl_全局变量.OC_format_Date) & " 23:59:59"
            '当日的新添 审核 完成的单据数
            llb1new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, dtbegin, dtend).ToString()
            llb1sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, dtbegin, dtend).ToString()
            llb1wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, dtbegin, dtend).ToString()


            ' dtend still holds today's end, so this window spans three calendar days. Run on the
            ' 10th, it covers the 8th at 00:00:00 to the 10th at 23:59:59.
            dtbegin = Now.AddDays(-2).ToString(Mdl_全局变量.OC_format_Date) & " 00:00:00"
            '最近3天的新添 审核 完成的单据数
            llb3new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, dtbegin, dtend).ToString()
            llb3sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, dtbegin, dtend).ToString()
            llb3wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, dtbegin, dtend).ToString()


            ' Six days back plus today gives seven calendar days, again ending at today's
            ' 23:59:59.
            dtbegin = Now.AddDays(-6).ToString(Mdl_全局变量.OC_format_Date) & " 00:00:00"


            '最近7天的新添 审核 完成的单据数
            llb7new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, dtbegin, dtend).ToString()
            llb7sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, dtbegin, dtend).ToString()
            llb7wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, dtbegin, dtend).ToString()

            ' Look_Dj and Rec_sendmessage both work on this grid.
            MyState.Mdl_state.dgvupyw_load(dgvupyw, Ywlx)

            disp_state = True

        Catch ex As Exception
            MessageBox.Show("显示状态失败!" & vbCrLf & ex.Message)
            disp_state = False
        End Try

    End Function

    Private Sub btnupywlookdj_Click(sender As System.Object, e As System.EventArgs) Handles btnupywlookdj.Click, dgvupyw.DoubleClick
        MyState.Mdl_state.Look_Dj(dgvupyw)
    End Sub

    Private Sub btnrec_Click(sender As System.Object, e As System.EventArgs) Handles btnrec.Click
        ' The counts and grid are refreshed only when Rec_sendmessage returns True.
        If MyState.Mdl_state.Rec_sendmessage(dgvupyw) Then disp_state()
    End Sub

    Private Sub frmyw_scrwd_Find_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode

            Case Keys.F2
                ' F2 acts like the reload button only while that button is visible and enabled, so
                ' hiding or disabling the button also disables the shortcut.
                If btnreload.Visible And btnreload.Enabled Then btnreload_Click(Me, Nothing)

        End Select
    End Sub

    Private Sub btnreload_Click(sender As System.Object, e As System.EventArgs) Handles btnreload.Click
        disp_state()
    End Sub

    ''' <summary>
    ''' TopLevel must be False before the form is added to the tab's controls, because a top-level
    ''' form cannot be a child control. Borderless and docked to fill, the form then appears as the
    ''' tab's content.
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
    Private Sub TabControl1_Click(sender As System.Object, e As System.EventArgs) Handles TabControl1.Click
        If TabControl1.SelectedTab.Name = TabPage_close.Name Then
            Me.Close()
        End If
    End Sub
    Private Sub TabControl1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        LBmain.Text = TabControl1.SelectedTab.Text

        ' A tab that already holds controls is left alone, so the find form is built only on the
        ' first visit and keeps its state afterwards.
        If TabControl1.SelectedTab.Controls.Count = 0 Then
            ' 窗体会多一点
            Select Case TabControl1.SelectedTab.Name

                Case TabPage_find.Name
                    Dim FindForm As New frmyw_scrkys_find

                    If FindForm Is Nothing OrElse FindForm.IsDisposed Then
                        Return
                    End If

                    FindForm.Panmain.Visible = False

                    Add_Frm_To_Set(TabControl1.SelectedTab, FindForm)

                    FindForm.Find_SP_Window_FLag_SetAndRet = False

            End Select
        End If
    End Sub
    Private Sub llbdshdj_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbwwcdj.LinkClicked, llbdshdj.LinkClicked, llb7new.LinkClicked, llb7sh.LinkClicked, llb7wc.LinkClicked, llb3new.LinkClicked, llb3sh.LinkClicked, llb3wc.LinkClicked, llb1new.LinkClicked, llb1sh.LinkClicked, llb1wc.LinkClicked
        ' All eleven count labels share this handler. The clicked label's Name is passed on, so
        ' renaming a label changes what Disp_djnum_window receives.
        MyState.Mdl_state.Disp_djnum_window(Ywlx, DirectCast(sender, LinkLabel).Name)
    End Sub

    Private Sub btnsendmessage_Click(sender As System.Object, e As System.EventArgs) Handles btnsendmessage.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_推送消息(Ywlx)
    End Sub

    Private Sub frmyw_scrwd_admin_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        disp_state()
    End Sub

    Private Sub btnaddnew_Click(sender As System.Object, e As System.EventArgs) Handles btnaddnew.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_生产验收()
    End Sub

    Private Sub btndisprechistory_Click(sender As System.Object, e As System.EventArgs) Handles btndisprechistory.Click
        MyState.Mdl_state.dgvhistory_load(Ywlx)
    End Sub
End Class
