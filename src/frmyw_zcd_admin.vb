' Admin dashboard for the "转仓单" business type (Ywlx). The constructor closes the form unless the
' permission check passes. disp_state fills the link labels with document counts and loads the
' dgvupyw grid. It runs on Load, on F2, from the reload button and after a successful receive.
' Each count label opens a list keyed by the label's name. The find tab embeds a frmyw_zcd_find
' form the first time it is selected. The close tab closes the dashboard.
Imports System.Windows.Forms

Public Class frmyw_zcd_admin
    ''' <summary>
    ''' F2 runs the reload only when the button is both visible and enabled, so the key follows the
    ''' button's state; passing Nothing for e is fine because the reload handler never reads it.
    ''' </summary>
    Private Sub frmyw_scrwd_Find_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                If btnreload.Visible And btnreload.Enabled Then
                    btnreload_Click(Me, Nothing)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Ywlx is the key passed to every MyState and menu call; the permission name is built by
    ''' appending "_查看单据" to it.
    ''' </summary>
    Dim Ywlx As String = "转仓单"
    Public Sub New()
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(Ywlx & "_查看单据", True, "") = False Then
            ' When the view-permission check returns False, Close is called and the rest of
            ' construction is skipped.
            Me.Close()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Returns True once all eleven labels and the grid are filled; any exception shows a message
    ''' and returns False, and every caller here ignores the result.
    ''' </summary>
    Private Function disp_state() As Boolean
        Try
            ''运行状态
            ''单据总数
            llbwwcdj.Text = MyState.Mdl_state.Get_Djnum_NO_WC(Ywlx).ToString
            llbdshdj.Text = MyState.Mdl_state.Get_Djnum_DSH(Ywlx).ToString
            Dim BegTime, EndTime As DateTime
            EndTime = Now : BegTime = Now

            ' Today's window runs from 00:00:00 to 23:59:59. Stored times have whole seconds, so
            ' this covers the whole day.
            BegTime = CDate(Now.ToString(OC_format_Date) & " 00:00:00")
            ' EndTime stays at today's 23:59:59 for all three windows below; only BegTime moves
            ' back.
            EndTime = CDate(Now.ToString(OC_format_Date) & " 23:59:59")
            llb1new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, BegTime, EndTime).ToString
            llb1sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, BegTime, EndTime).ToString
            llb1wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, BegTime, EndTime).ToString

            ' AddDays(-2) covers three calendar days including today, e.g. day N-2 00:00:00
            ' through day N 23:59:59. EndTime is still today's from above.
            BegTime = CDate(Now.AddDays(-2).ToString(OC_format_Date) & " 00:00:00")
            llb3new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, BegTime, EndTime).ToString
            llb3sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, BegTime, EndTime).ToString
            llb3wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, BegTime, EndTime).ToString


            ' AddDays(-6) makes a seven-day window: on day N it runs from day N-6 00:00:00 through
            ' day N 23:59:59.
            BegTime = CDate(Now.AddDays(-6).ToString(OC_format_Date) & " 00:00:00")
            llb7new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, BegTime, EndTime).ToString
            llb7sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, BegTime, EndTime).ToString
            llb7wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, BegTime, EndTime).ToString

            ' The grid loaded here is what Look_Dj and Rec_sendmessage read from.
            MyState.Mdl_state.dgvupyw_load(dgvupyw, Ywlx)

            disp_state = True
        Catch ex As Exception
            MessageBox.Show("显示状态失败!" & vbCrLf & ex.Message)
            disp_state = False
        End Try
    End Function
    ''' <summary>
    ''' A double-click on the grid runs the same lookup as the button.
    ''' </summary>
    Private Sub btnupywlookdj_Click(sender As System.Object, e As System.EventArgs) Handles btnupywlookdj.Click, dgvupyw.DoubleClick
        MyState.Mdl_state.Look_Dj(dgvupyw)
    End Sub

    Private Sub btnrec_Click(sender As System.Object, e As System.EventArgs) Handles btnrec.Click
        ' The dashboard refreshes only when Rec_sendmessage returns True.
        If MyState.Mdl_state.Rec_sendmessage(dgvupyw) Then disp_state()
    End Sub


    Private Sub btnreload_Click(sender As System.Object, e As System.EventArgs) Handles btnreload.Click
        disp_state()
    End Sub
    ''载入窗体

    Private Sub Add_Frm_To_Set(ByRef Tb As TabPage, ByRef f As System.Windows.Forms.Form)
        ''调整窗体为顺应容器
        f.WindowState = FormWindowState.Normal
        f.ControlBox = False
        f.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        f.Dock = DockStyle.Fill
        ' TopLevel must be False before a Form can be added as a child control; Show follows Add
        ' so the form appears inside the tab page.
        f.TopLevel = False

        Tb.Controls.Add(f)
        f.Show()
    End Sub
    Private Sub TabControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        ' The close tab works as a close button: clicking it closes the whole dashboard.
        Select Case TabControl1.SelectedTab.Name
            Case TabPage_close.Name
                Me.Close()
            Case Else

        End Select

    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        LBmain.Text = TabControl1.SelectedTab.Text
        ' A count of 0 means the page has not been filled yet, so each embedded form is created
        ' once, and later selections reuse it.
        Select Case TabControl1.SelectedTab.Controls.Count
            Case 0  ''''如果选项卡中有未打开的控件则打开
                Select Case TabControl1.SelectedTab.Name

                    Case TabPage_find.Name ''查找
                        Dim f1 As New frmyw_zcd_find
                        If f1 Is Nothing OrElse f1.IsDisposed Then
                            Exit Sub
                        End If
                        f1.Panmain.Visible = False
                        Me.Add_Frm_To_Set(TabControl1.SelectedTab, f1)

                        ' The flag is set after embedding, once the find form is already shown.
                        f1.Find_SP_Window_FLag_SetAndRet = False

                    Case Else
                End Select
            Case Else
        End Select

    End Sub

    Private Sub llbdshdj_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbdshdj.LinkClicked, llbwwcdj.LinkClicked, llb1new.LinkClicked, llb1wc.LinkClicked, llb1sh.LinkClicked, _
llb3new.LinkClicked, llb3wc.LinkClicked, llb3sh.LinkClicked, llb7new.LinkClicked, llb7wc.LinkClicked, llb7sh.LinkClicked
        ' The sender's Name tells Disp_djnum_window which count was clicked, so one handler serves
        ' all eleven labels.
        MyState.Mdl_state.Disp_djnum_window(Ywlx, CType(sender, LinkLabel).Name)
    End Sub

    Private Sub btnsendmessage_Click(sender As System.Object, e As System.EventArgs) Handles btnsendmessage.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_推送消息(Ywlx)
    End Sub

    Private Sub frmyw_scrwd_admin_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        disp_state()
    End Sub

    Private Sub btnaddnew_Click(sender As System.Object, e As System.EventArgs) Handles btnaddnew.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_库存转仓()
    End Sub

    Private Sub btndisprechistory_Click(sender As System.Object, e As System.EventArgs) Handles btndisprechistory.Click
        ' The history load receives only Ywlx, not a grid on this form.
        MyState.Mdl_state.dgvhistory_load(Ywlx)

    End Sub
End Class
