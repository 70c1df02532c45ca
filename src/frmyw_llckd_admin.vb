''' <summary>
''' 出库单管理
''' </summary>
''' <remarks></remarks>
Public Class frmyw_llckd_admin
    ''' <summary>
    ''' Business-type key for this form; every permission, count, message and history call here
    ''' passes it, and the constructor's permission check appends "_查看单据" to it.
    ''' </summary>
    Dim Ywlx As String = "领料出库单"

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(Ywlx & "_查看单据", True, "") = False Then
            ' When the view permission check returns False, the constructor calls Close and exits,
            ' so nothing after the check runs.
            Me.Close()
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Refreshes every count label and the pushed-message grid. Any exception shows a message box
    ''' and returns False, but no caller here reads the result.
    ''' </summary>
    Private Function disp_state() As Boolean
        '
        Try
            ' These two totals take no date range, unlike the 1-, 3- and 7-day rows below.
            llbwwcdj.Text = MyState.Mdl_state.Get_Djnum_NO_WC(Ywlx).ToString
            llbdshdj.Text = MyState.Mdl_state.Get_Djnum_DSH(Ywlx).ToString
            '
            Dim t1, t2 As Date
            '
            t1 = Now()
            t2 = Now()
            '
            t1 = Now().ToString(Mdl_全局变量.OC_format_Date) + " 00:00:00"
            ' t2 is the end of today and is also the end of the 3-day and 7-day windows. If today
            ' is the 10th, the 3-day window starts on the 8th (AddDays(-2)) and the 7-day window
            ' on the 4th (AddDays(-6)), both at 00:00:00.
            t2 = Now().ToString(Mdl_全局变量.OC_format_Date) + " 23:59:59"
            ' Each row of three labels queries one window with the same three counters. t2 stays
            ' at the end of today and only t1 moves back, so the 3-day and 7-day rows include
            ' today's documents.
            llb1new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, t1, t2).ToString
            llb1sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, t1, t2).ToString
            llb1wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, t1, t2).ToString
            '
            t1 = CDate(Now().AddDays(-2).ToString(Mdl_全局变量.OC_format_Date) + " 00:00:00")
            '
            '-----------------------
            llb3new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, t1, t2).ToString
            llb3sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, t1, t2).ToString
            llb3wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, t1, t2).ToString
            '
            t1 = CDate(Now().AddDays(-6).ToString(Mdl_全局变量.OC_format_Date) + " 00:00:00")
            ' With the 7-day t1, the last row covers the same end as the others over a longer
            ' span. Each row should therefore be no smaller than the 3-day row when counts only
            ' grow.
            llb7new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, t1, t2).ToString
            llb7sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, t1, t2).ToString
            llb7wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, t1, t2).ToString
            '
            MyState.Mdl_state.dgvupyw_load(dgvupyw, Ywlx)
            '
            Return True
        Catch ex As Exception
            ' Labels filled before the failing call keep their new values, and the rest keep their
            ' old ones until the next successful refresh.
            MessageBox.Show("显示状态失败!" + vbNewLine + ex.Message)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' 查看业务推送的消息
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnupywlookdj_Click(sender As System.Object, e As System.EventArgs) Handles btnupywlookdj.Click, dgvupyw.DoubleClick
        '
        '
        MyState.Mdl_state.Look_Dj(dgvupyw)
        '

    End Sub
    ''' <summary>
    ''' 置业务推送的消息为已接受
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnrec_Click(sender As System.Object, e As System.EventArgs) Handles btnrec.Click
        ' Counts and the message grid are reloaded only when marking the selected message
        ' succeeds.
        If MyState.Mdl_state.Rec_sendmessage(dgvupyw) = True Then
            disp_state()
        End If
    End Sub

    ''' <summary>
    ''' F2 acts as the reload shortcut. The form sees the key ahead of a focused child control only
    ''' if KeyPreview is on.
    ''' </summary>
    Private Sub frmyw_scrwd_Find_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                ' The shortcut respects the button's state, so hiding or disabling Reload also
                ' disables F2.
                If btnreload.Visible = True And btnreload.Enabled = True Then
                    btnreload_Click(Me, Nothing)
                End If
        End Select
    End Sub

    Private Sub btnreload_Click(sender As System.Object, e As System.EventArgs) Handles btnreload.Click
        disp_state()
    End Sub

    ''' <summary>
    ''' Embeds a form inside a tab page. TopLevel must be False before Controls.Add, because
    ''' WinForms rejects adding a top-level form as a child control.
    ''' </summary>
    Private Sub Add_Frm_To_Set(ByRef Tb As TabPage, ByRef f As Form)
        '
        f.WindowState = FormWindowState.Normal
        f.ControlBox = False
        f.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        f.Dock = DockStyle.Fill
        f.TopLevel = False
        Tb.Controls.Add(f)
        f.Show()
    End Sub

    ''' <summary>
    ''' The close tab works as a close button for the whole form.
    ''' </summary>
    Private Sub TabControl1_Click(sender As System.Object, e As System.EventArgs) Handles TabControl1.Click
        If TabControl1.SelectedTab.Name = TabPage_close.Name Then
            Me.Close()
        End If

    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        LBmain.Text = TabControl1.SelectedTab.Text
        ' Tabs are filled lazily, only while empty, so returning to the find tab reuses the
        ' already embedded form. Only the find tab is handled; other tabs stay as designed.
        If TabControl1.SelectedTab.Controls.Count = 0 Then
            Select Case TabControl1.SelectedTab.Name
                Case TabPage_find.Name      '查询
                    Dim f1 As frmyw_llckd_find
                    '
                    f1 = New frmyw_llckd_find
                    ' The find form may be disposed by the time New returns; in that case the tab
                    ' is left empty, and it is retried on the next selection.
                    If f1 Is Nothing OrElse f1.IsDisposed = True Then
                        Exit Sub
                    End If
                    f1.Panmain.Visible = False
                    Add_Frm_To_Set(TabControl1.SelectedTab, f1)
                    '
                    f1.Find_SP_Window_FLag_SetAndRet = False
                    Exit Sub
                Case Else

            End Select
        End If

    End Sub

    ''' <summary>
    ''' One handler serves all eleven count labels. The sender's Name tells Disp_djnum_window which
    ''' count to open, so renaming a label changes what it shows.
    ''' </summary>
    Private Sub llbdshdj_LinkClicked(sender As System.Object, _
                                     e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) _
        Handles llbdshdj.LinkClicked, llbwwcdj.LinkClicked, _
                llb1new.LinkClicked, llb1sh.LinkClicked, llb1wc.LinkClicked, _
                llb3new.LinkClicked, llb3sh.LinkClicked, llb3wc.LinkClicked, _
                llb7new.LinkClicked, llb7sh.LinkClicked, llb7wc.LinkClicked
        '
        MyState.Mdl_state.Disp_djnum_window(Ywlx, CType(sender, LinkLabel).Name)
    End Sub

    Private Sub frmyw_scrwd_admin_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' Counts are loaded once on Load; after that they change only through Reload, F2 or
        ' receiving a message.
        disp_state()
    End Sub

    Private Sub btnsendmessage_Click(sender As System.Object, e As System.EventArgs) Handles btnsendmessage.Click
        ' Sends a message for this business type through the main menu module.
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_推送消息(Ywlx)
    End Sub

    Private Sub btnaddnew_Click(sender As System.Object, e As System.EventArgs) Handles btnaddnew.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_领料出库()
    End Sub

    Private Sub btnaddth_Click(sender As System.Object, e As System.EventArgs) Handles btnaddth.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_领料出库退货()
    End Sub

    Private Sub btndisprechistory_Click(sender As System.Object, e As System.EventArgs) Handles btndisprechistory.Click
        ' Opens the history of received messages for this business type.
        MyState.Mdl_state.dgvhistory_load(Ywlx)
    End Sub
End Class
