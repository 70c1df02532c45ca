''' <summary>
''' Admin dashboard for the business type held in Ywlx: it shows document counts and a document
''' grid, and hosts a find form in a tab. The constructor checks view permission first. On Load, on
''' the reload button or on F2, disp_state fills the count labels for today, the last 3 days and the
''' last 7 days, then reloads the grid, all from MyState.Mdl_state. Link labels, the grid and the
''' buttons hand Ywlx or the grid to shared module routines. The find tab builds its form the first
''' time that tab is selected.
''' </summary>
Public Class frmyw_qtsr_admin
    ''' <summary>
    ''' Ywlx goes to the permission check and to the count, grid, history and message calls, so
    ''' changing it points most of the form at another business type.
    ''' </summary>
    Dim Ywlx As String = "其它收入"
    Public Sub New()
        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' The permission key is Ywlx followed by "_查看单据". On failure the form closes inside its
        ' own constructor.
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(Ywlx & "_查看单据", True, "") Then
            Me.Close()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' On any exception it shows the message and returns False. Labels already set before the
    ''' failing call keep their new values.
    ''' </summary>
    Private Function disp_state() As Boolean
        Try
            ' These two counters take only Ywlx, with no time window.
            llbwwcdj.Text = MyState.Mdl_state.Get_Djnum_NO_WC(Ywlx).ToString
            llbdshdj.Text = MyState.Mdl_state.Get_Djnum_DSH(Ywlx).ToString

            Dim myt As DateTime
            Dim myt2 As DateTime
            myt = Now
            myt2 = Now
            ' Today's window runs from 00:00:00 to 23:59:59. myt2 keeps today's end for all three
            ' windows, and only the start moves back.
            myt = CDate(Now.ToString(OC_format_Date) & " 00:00:00")
            myt2 = CDate(Now.ToString(OC_format_Date) & " 23:59:59")
            llb1new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, myt, myt2).ToString
            llb1sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, myt, myt2).ToString
            llb1wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, myt, myt2).ToString
            ' Going back 2 days covers 3 calendar days including today. On the 10th, the window
            ' starts on the 8th at 00:00:00.
            myt = CDate(Now.AddDays(-2).ToString(OC_format_Date) & " 00:00:00")
            llb3new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, myt, myt2).ToString
            llb3sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, myt, myt2).ToString
            llb3wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, myt, myt2).ToString
            ' Going back 6 days gives a 7-day window, so on the 10th it starts on the 4th at
            ' 00:00:00.
            myt = CDate(Now.AddDays(-6).ToString(OC_format_Date) & " 00:00:00")
            llb7new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, myt, myt2).ToString
            llb7sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, myt, myt2).ToString
            llb7wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, myt, myt2).ToString

            ' The grid is reloaded last, and Look_Dj and Rec_sendmessage read their rows from it.
            MyState.Mdl_state.dgvupyw_load(dgvupyw, Ywlx)
            Return True
        Catch ex As Exception
            MessageBox.Show("显示状态失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' One handler serves both the button and a double-click on the grid.
    ''' </summary>
    Private Sub btnupywlookdj_Click(sender As System.Object, e As System.EventArgs) Handles btnupywlookdj.Click, dgvupyw.DoubleClick
        MyState.Mdl_state.Look_Dj(dgvupyw)
    End Sub

    Private Sub btnrec_Click(sender As System.Object, e As System.EventArgs) Handles btnrec.Click
        ' Counts and grid are refreshed only when Rec_sendmessage returns True.
        If MyState.Mdl_state.Rec_sendmessage(dgvupyw) Then
            disp_state()
        End If
    End Sub

    Private Sub frmyw_scrwd_Find_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                ' F2 acts as reload only while the reload button is both visible and enabled.
                If btnreload.Visible And btnreload.Enabled Then
                    btnreload_Click(Me, Nothing)
                End If
            Case Else
        End Select
    End Sub

    Private Sub btnreload_Click(sender As System.Object, e As System.EventArgs) Handles btnreload.Click
        disp_state()
    End Sub
    ''' <summary>
    ''' Embeds a form as a borderless child that fills the tab. TopLevel must be False before it is
    ''' added to Controls, because a top-level form cannot be a child control.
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
        ' Selecting the close tab closes the whole dashboard.
        If TabControl1.SelectedTab.Name = TabPage_close.Name Then
            Me.Close()
            Exit Sub
        End If
    End Sub
    Private Sub TabControl1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        LBmain.Text = TabControl1.SelectedTab.Text
        ' Content is built only for an empty tab, so later visits reuse the form already embedded.
        If TabControl1.SelectedTab.Controls.Count = 0 Then
            Select Case TabControl1.SelectedTab.Name
                Case TabPage_find.Name
                    Dim frm As frmyw_qtsr_find
                    frm = New frmyw_qtsr_find
                    If Not (frm Is Nothing = False AndAlso frm.IsDisposed = False) Then
                        Exit Sub
                    End If
                    frm.Panmain.Visible = False
                    Add_Frm_To_Set(TabControl1.SelectedTab, frm)
                Case Else
            End Select
        End If

    End Sub

    ''' <summary>
    ''' One handler serves all eleven count labels. The clicked label's Name tells Disp_djnum_window
    ''' which count to open.
    ''' </summary>
    Private Sub llbdshdj_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbdshdj.LinkClicked, llbwwcdj.LinkClicked, llb3new.LinkClicked, llb3wc.LinkClicked, llb3sh.LinkClicked, llb7new.LinkClicked, llb7wc.LinkClicked, llb1wc.LinkClicked, llb7sh.LinkClicked, llb1sh.LinkClicked, llb1new.LinkClicked
        MyState.Mdl_state.Disp_djnum_window(Ywlx, CType(sender, LinkLabel).Name)
    End Sub

    Private Sub frmyw_scrwd_admin_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        disp_state()
    End Sub

    Private Sub btnsendmessage_Click(sender As System.Object, e As System.EventArgs) Handles btnsendmessage.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_推送消息(Ywlx)
    End Sub

    Private Sub btnaddnew_Click(sender As System.Object, e As System.EventArgs) Handles btnaddnew.Click
        ' Unlike the message menu call, this one receives no Ywlx.
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_其它收入()
    End Sub

    Private Sub btndisprechistory_Click(sender As System.Object, e As System.EventArgs) Handles btndisprechistory.Click
        MyState.Mdl_state.dgvhistory_load(Ywlx)
    End Sub
End Class
