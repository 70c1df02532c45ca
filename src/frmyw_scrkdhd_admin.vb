''' <summary>
''' A dashboard form for the document type held in Ywlx. It shows document counts, opens documents,
''' and hosts a search form in a tab. The constructor first runs a permission check. Load, the
''' reload button and F2 each call disp_state. disp_state fills the count labels and reloads dgvupyw
''' from MyState.Mdl_state, and the grid handlers act on that grid's selection. Every count, grid,
''' message and history call receives the same Ywlx value, and the permission name is built from it.
''' </summary>
Public Class frmyw_scrkdhd_admin
    Private Ywlx As String = "生产到货单"
    Public Sub New()
        ' 此调用是设计器所必需的。
        InitializeComponent()
        '检查员工是否有权限使用窗体
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(Ywlx & "_查看单据", True, "") Then
            ' When the check fails, the form is closed during construction and Exit Sub skips any
            ' initialisation added below.
            Me.Close()
            Exit Sub
        End If
        ' 在 InitializeComponent() 调用之后添加任何初始化。
    End Sub
    Private Function disp_state() As Boolean

        Try
            ' These two counts (not completed and awaiting review) have no time window, unlike the
            ' labels below.
            Me.llbwwcdj.Text = MyState.Mdl_state.Get_Djnum_NO_WC(Ywlx).ToString
            Me.llbdshdj.Text = MyState.Mdl_state.Get_Djnum_DSH(Ywlx).ToString

            Dim DTime_begin, DTime_end As DateTime
            DTime_begin = Now
            DTime_end = Now
            ' The day window runs from 00:00:00 to 23:59:59.
            DTime_begin = CDate(Now.ToString(OC_format_Date) & " 00:00:00")
            DTime_end = CDate(Now.ToString(OC_format_Date) & " 23:59:59")
            ' The new, reviewed and completed counts for a window all share the same begin and end
            ' values.
            Me.llb1new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, DTime_begin, DTime_end).ToString
            Me.llb1sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, DTime_begin, DTime_end).ToString
            Me.llb1wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, DTime_begin, DTime_end).ToString

            ' The end stays at today 23:59:59, so on the 10th this counts the 8th 00:00:00 to the
            ' 10th 23:59:59, which is three days including today.
            DTime_begin = CDate(Now.AddDays(-2).ToString(OC_format_Date) & " 00:00:00")
            Me.llb3new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, DTime_begin, DTime_end).ToString
            Me.llb3sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, DTime_begin, DTime_end).ToString
            Me.llb3wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, DTime_begin, DTime_end).ToString

            ' Seven-day window: on the 10th, begin is the 4th 00:00:00, and end is still the 10th
            ' 23:59:59.
            DTime_begin = CDate(Now.AddDays(-6).ToString(OC_format_Date) & " 00:00:00")
            Me.llb7new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, DTime_begin, DTime_end).ToString
            Me.llb7sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, DTime_begin, DTime_end).ToString
            Me.llb7wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, DTime_begin, DTime_end).ToString

            ' Reloading the grid here keeps the selection used by Look_Dj and Rec_sendmessage in
            ' step with the counts.
            MyState.Mdl_state.dgvupyw_load(dgvupyw, Ywlx)
            Return True

        Catch ex As Exception
            ' On any exception, labels already set before the failure keep their new values, and
            ' the method returns False.
            MessageBox.Show("显示状态失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    Private Sub btnupywlookdj_Click(sender As Object, e As EventArgs) Handles btnupywlookdj.Click, dgvupyw.DoubleClick
        MyState.Mdl_state.Look_Dj(dgvupyw)
    End Sub
    Private Sub btnrec_Click(sender As Object, e As EventArgs) Handles btnrec.Click
        ' The counts and grid refresh only when Rec_sendmessage returns True.
        If MyState.Mdl_state.Rec_sendmessage(dgvupyw) Then disp_state()
    End Sub
    Private Sub frmyw_scrwd_Find_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                ' F2 does nothing while the reload button is hidden or disabled, and
                ' btnreload_Click ignores its arguments.
                If btnreload.Visible And btnreload.Enabled Then btnreload_Click(Me, Nothing)
        End Select
    End Sub
    Private Sub btnreload_Click(sender As Object, e As EventArgs) Handles btnreload.Click
        disp_state()
    End Sub
    Private Sub Add_Frm_To_Set(ByRef Tb As TabPage, ByRef f As Form)
        f.WindowState = FormWindowState.Normal
        f.ControlBox = False
        f.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        f.Dock = System.Windows.Forms.DockStyle.Fill
        ' TopLevel must be False before Controls.Add, because a top-level form cannot be added as
        ' a child control.
        f.TopLevel = False
        Tb.Controls.Add(f)
        f.Show()

    End Sub

    Private Sub TabControl1_Click(sender As Object, e As EventArgs) Handles TabControl1.Click

        ' Selecting the close tab closes this whole form.
        If TabControl1.SelectedTab.Name = TabPage_close.Name Then
            Me.Close()
        End If
    End Sub
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        LBmain.Text = TabControl1.SelectedTab.Text
        ' A form is created only for a tab that has no controls yet, so switching back to a tab
        ' reuses its existing form.
        If TabControl1.SelectedTab.Controls.Count = 0 Then

            Select Case TabControl1.SelectedTab.Name
                Case TabPage_find.Name '查询、操作
                    Dim f_Frm2 As frmyw_scrkdhd_find
                    f_Frm2 = New frmyw_scrkdhd_find
                    ' Embedding is skipped if the new form is already disposed.
                    If f_Frm2 Is Nothing OrElse f_Frm2.IsDisposed Then
                        Exit Sub
                    End If
                    f_Frm2.Panmain.Visible = False
                    Add_Frm_To_Set(TabControl1.SelectedTab, f_Frm2)
                    f_Frm2.Find_SP_Window_FLag_SetAndRet = False
            End Select
        End If
    End Sub
    Private Sub llbdshdj_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles _
        llbdshdj.LinkClicked, llbwwcdj.LinkClicked, llb1new.LinkClicked, llb1sh.LinkClicked, llb1wc.LinkClicked, llb3new.LinkClicked, llb3sh.LinkClicked, _
        llb3wc.LinkClicked, llb7new.LinkClicked, llb7sh.LinkClicked, llb7wc.LinkClicked

        Dim lb As LinkLabel = sender
        ' The clicked label's name is passed on to choose which count's documents to display.
        MyState.Mdl_state.Disp_djnum_window(Ywlx, lb.Name)

    End Sub
    Private Sub btnsendmessage_Click(sender As Object, e As EventArgs) Handles btnsendmessage.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_推送消息(Ywlx)
    End Sub

    Private Sub frmyw_scrwd_admin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        disp_state()
    End Sub

    Private Sub btnaddnew_Click(sender As Object, e As EventArgs) Handles btnaddnew.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_生产到货()
    End Sub

    Private Sub btndisprechistory_Click(sender As Object, e As EventArgs) Handles btndisprechistory.Click
        MyState.Mdl_state.dgvhistory_load(Ywlx)
    End Sub
End Class
