Public Class frmyw_wjgrkd_admin
    ''' <summary>
    ''' Business-type key shared by every call in this form: the permission check (as
    ''' "&lt;key&gt;_查看单据"), all count queries, the grid, the history view, the link-label windows
    ''' and the message push.
    ''' </summary>
    Dim Ywlx As String = "外加工入库单"
    Public Sub New()
        InitializeComponent()
        ' Permission is checked right after the controls are built; on a False result the form
        ' closes itself from its own constructor.
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(Ywlx & "_查看单据", True, "") = False Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Fills the two open-entry counts, then new, audited and completed counts for three windows
    ''' that all end at 23:59:59 today, then reloads the grid. Any exception shows a message and
    ''' returns False, so the labels after the failing query keep their old values.
    ''' </summary>
    Private Function disp_state() As Boolean
        Try
            llbwwcdj.Text = MyState.Mdl_state.Get_Djnum_NO_WC(Ywlx).ToString
            llbdshdj.Text = MyState.Mdl_state.Get_Djnum_DSH(Ywlx).ToString
            Dim ltime1 As Date = Now()
            Dim ltime2 As Date = Now()
            ' These date-time strings are converted back to Date, so they must parse under
            ' OC_format_Date. The day window starts at midnight, 00:00:00.
            ltime1 = Now.ToString(OC_format_Date) & " 00:00:00"
            ' This end-of-today value is reused unchanged by the three-day and seven-day windows
            ' below.
            ltime2 = Now.ToString(OC_format_Date) & " 23:59:59"
            llb1new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, ltime1, ltime2).ToString
            llb1sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, ltime1, ltime2).ToString
            llb1wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, ltime1, ltime2).ToString
            ' AddDays(-2) plus today makes three calendar days, while ltime2 stays at the end of
            ' today. For example, on the 10th the window runs from the 8th 00:00:00 to the 10th
            ' 23:59:59.
            ltime1 = Now.AddDays(-2).ToString(OC_format_Date) & " 00:00:00"
            llb3new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, ltime1, ltime2).ToString
            llb3sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, ltime1, ltime2).ToString
            llb3wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, ltime1, ltime2).ToString
            ' Gives seven calendar days including today; on the 10th the window runs from the 3rd
            ' 00:00:00 to the 10th 23:59:59.
            ltime1 = Now.AddDays(-6).ToString(OC_format_Date) & " 00:00:00"
            llb7new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, ltime1, ltime2).ToString
            llb7sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, ltime1, ltime2).ToString
            llb7wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, ltime1, ltime2).ToString
            ' The grid reloads only after every count query has succeeded.
            MyState.Mdl_state.dgvupyw_load(dgvupyw, Ywlx)
            Return True
        Catch ex As Exception
            MessageBox.Show("显示状态失败!" & vbNewLine & ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Shared by the button and a double-click on the grid, so both act on the grid's current
    ''' selection.
    ''' </summary>
    Private Sub btnupywlookdj_Click(sender As Object, e As EventArgs) Handles btnupywlookdj.Click, dgvupyw.DoubleClick
        MyState.Mdl_state.Look_Dj(dgvupyw)
    End Sub
    Private Sub btnrec_Click(sender As Object, e As EventArgs) Handles btnrec.Click
        ' Counts and grid are refreshed only when Rec_sendmessage returns True.
        If MyState.Mdl_state.Rec_sendmessage(dgvupyw) Then
            disp_state()
        End If
    End Sub
    Private Sub frmyw_scrwd_Find_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                ' F2 follows the reload button's state, so the key does nothing while the button
                ' is hidden or disabled.
                If btnreload.Visible And btnreload.Enabled Then
                    btnreload_Click(Me, Nothing)
                End If
        End Select
    End Sub

    Private Sub btnreload_Click(sender As Object, e As EventArgs) Handles btnreload.Click
        disp_state()
    End Sub
    ''' <summary>
    ''' Turns a form into a child control that fills the tab page. TopLevel must be False before
    ''' Controls.Add, because WinForms refuses to add a top-level form as a child control.
    ''' </summary>
    Private Sub Add_Frm_To_Set(ByRef Tb As TabPage, ByRef f As Form)
        f.WindowState = FormWindowState.Normal
        f.ControlBox = False
        f.FormBorderStyle = FormBorderStyle.None
        f.Dock = DockStyle.Fill
        f.TopLevel = False
        Tb.Controls.Add(f)
        f.Show()
    End Sub
    Private Sub TabControl1_Click(sender As Object, e As EventArgs) Handles TabControl1.Click
        ' The close tab acts as a button that closes the whole admin form.
        If TabControl1.SelectedTab.Name = TabPage_close.Name Then
            Me.Close()
        End If
    End Sub
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        LBmain.Text = TabControl1.SelectedTab.Text
        ' The search form is built only the first time its tab is shown; after that the page holds
        ' a control, so no second copy is created.
        If TabControl1.SelectedTab.Controls.Count = 0 Then
            Select Case TabControl1.SelectedTab.Name
                Case TabPage_find.Name
                    Dim f As frmyw_wjgrkd_find = New frmyw_wjgrkd_find()
                    ' Guards against a form that was already disposed during construction.
                    If f Is Nothing OrElse f.IsDisposed Then
                        Return
                    End If
                    f.Panmain.Visible = False
                    Add_Frm_To_Set(TabControl1.SelectedTab, f)
                    f.Find_SP_Window_FLag_SetAndRet = False
            End Select
        End If
    End Sub
    Private Sub llbdshdj_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llbwwcdj.LinkClicked, llbdshdj.LinkClicked,
    llb1new.LinkClicked, llb3new.LinkClicked, llb7new.LinkClicked, llb1wc.LinkClicked, llb3wc.LinkClicked, llb7wc.LinkClicked, llb1sh.LinkClicked, llb3sh.LinkClicked, llb7sh.LinkClicked
        ' The clicked label's Name is passed as the key for which count to show, so renaming these
        ' labels changes what Disp_djnum_window receives.
        Dim llb As LinkLabel = sender
        MyState.Mdl_state.Disp_djnum_window(Ywlx, llb.Name)
    End Sub

    Private Sub btnsendmessage_Click(sender As Object, e As EventArgs) Handles btnsendmessage.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_推送消息(Ywlx)
    End Sub

    Private Sub frmyw_scrwd_admin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Counts and grid are first filled when the form loads, not in the constructor.
        disp_state()
    End Sub

    Private Sub btnaddnew_Click(sender As Object, e As EventArgs) Handles btnaddnew.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_外加工入库()
    End Sub

    Private Sub btnaddth_Click(sender As Object, e As EventArgs) Handles btnaddth.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_外加工入库退货()
    End Sub

    Private Sub btndisprechistory_Click(sender As Object, e As EventArgs) Handles btndisprechistory.Click
        MyState.Mdl_state.dgvhistory_load(Ywlx)
    End Sub
End Class
