' Shows a dashboard of document counts for the business type held in Ywlx, and opens related
' windows from it. disp_state fills the link labels from Mdl_state. It runs on Load, on the reload
' button, on F2 and after a receipt succeeds. The labels show counts of unfinished and
' awaiting-review documents, plus new, reviewed and completed counts for today, three days and
' seven days. It also reloads the grid of documents pushed down from above. Tab pages embed child
' forms on first selection, and buttons and labels pass Ywlx on to Mdl_state or
' Mdl_MainWindow_Menu.
Imports lanrinia.MyState
Imports lanrinia.MyYgxx
Imports lanrinia.MainWindow_Menu

Public Class frmyw_sclcb_admin
    Dim Ywlx As String = "生产流程表"
    Public Sub New()
        InitializeComponent()
        ' The permission name is Ywlx followed by the view suffix; when the check returns False
        ' the form is closed right after construction.
        If Mdl_相关函数_员工.OC_Check_Ygqx(Ywlx & "_查看单据", True, "") = False Then
            Me.Close()
        Else
        End If
    End Sub
    ''' <summary>
    ''' Returns True once every label and the grid are filled; any exception shows a message and
    ''' returns False, leaving labels already set with their new values.
    ''' </summary>
    Private Function disp_state() As Boolean
        Try
            '显示未完成单据的数量
            llbwwcdj.Text = Mdl_state.Get_Djnum_NO_WC(Ywlx).ToString
            '显示待审核单据的数量
            llbdshdj.Text = Mdl_state.Get_Djnum_DSH(Ywlx).ToString
            '显示今日的操作情况
            Dim from_inputtime As Date = Now()
            Dim to_inputtime As Date = Now()
            ' The day runs from 00:00:00 to 23:59:59; stored times have whole seconds, so every
            ' record of the day is counted.
            from_inputtime = CDate(Now.ToString(OC_format_Date) & " 00:00:00")
            to_inputtime = CDate(Now.ToString(OC_format_Date) & " 23:59:59")
            ' Each window asks three questions with the same bounds: how many were added, reviewed
            ' and completed between from_inputtime and to_inputtime.
            llb1new.Text = Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, from_inputtime, to_inputtime).ToString
            llb1sh.Text = Mdl_state.Get_Djnum_Time_SH(Ywlx, from_inputtime, to_inputtime).ToString
            llb1wc.Text = Mdl_state.Get_Djnum_Time_WC(Ywlx, from_inputtime, to_inputtime).ToString
            '显示三天的操作情况
            from_inputtime = CDate(Now.AddDays(-2).ToString(OC_format_Date) & " 00:00:00")
            ' AddDays(-2) covers today plus the two days before. For example, on the 10th it spans
            ' the 8th 00:00:00 to the 10th 23:59:59. The end time from the today window is reused.
            llb3new.Text = Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, from_inputtime, to_inputtime).ToString
            llb3sh.Text = Mdl_state.Get_Djnum_Time_SH(Ywlx, from_inputtime, to_inputtime).ToString
            llb3wc.Text = Mdl_state.Get_Djnum_Time_WC(Ywlx, from_inputtime, to_inputtime).ToString
            '显示七天的操作情况
            from_inputtime = CDate(Now.AddDays(-6).ToString(OC_format_Date) & " 00:00:00")
            ' AddDays(-6) gives seven calendar days including today, so on the 10th the range
            ' starts on the 4th at 00:00:00.
            llb7new.Text = Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, from_inputtime, to_inputtime).ToString
            llb7sh.Text = Mdl_state.Get_Djnum_Time_SH(Ywlx, from_inputtime, to_inputtime).ToString
            llb7wc.Text = Mdl_state.Get_Djnum_Time_WC(Ywlx, from_inputtime, to_inputtime).ToString
            '显示上级推送的待处理单据
            Mdl_state.dgvupyw_load(dgvupyw, Ywlx)
            Return True
        Catch ex As Exception
            MessageBox.Show("显示状态失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The button and a double-click on the grid share this handler, so both open the document
    ''' chosen in dgvupyw.
    ''' </summary>
    Private Sub btnupywlookdj_Click(sender As System.Object, e As System.EventArgs) Handles btnupywlookdj.Click, dgvupyw.DoubleClick
        Mdl_state.Look_Dj(dgvupyw)
    End Sub
    Private Sub btnrec_Click(sender As System.Object, e As System.EventArgs) Handles btnrec.Click
        ' The dashboard is refreshed only when the receipt reports True, so the counts and pending
        ' grid then reflect the received message.
        If Mdl_state.Rec_sendmessage(dgvupyw) = True Then
            disp_state()
        End If
    End Sub
    Private Sub frmyw_scrwd_Find_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                ' F2 works only while the reload button is visible and enabled, so hiding or
                ' disabling that button also turns off the shortcut.
                If btnreload.Visible = True And btnreload.Enabled = True Then
                    btnreload_Click(Me, Nothing)
                End If
        End Select
    End Sub
    Private Sub btnreload_Click(sender As System.Object, e As System.EventArgs) Handles btnreload.Click
        disp_state()
    End Sub
    ''' <summary>
    ''' The form becomes a borderless child filling the tab page; TopLevel must be False before it
    ''' is added to Tb.Controls, since a top-level form cannot be a child control.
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
    Private Sub TabControl1_Click(sender As System.Object, e As System.EventArgs) Handles TabControl1.Click
        ' Clicking the close tab page closes the whole dashboard rather than showing an empty
        ' page.
        If TabControl1.SelectedTab.Name = TabPage_close.Name Then Me.Close()
    End Sub
    Private Sub TabControl1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        LBmain.Text = TabControl1.SelectedTab.Text
        ' A page with no controls has not been built yet, so each child form is created once;
        ' later selections reuse it, and pages outside the three cases stay empty.
        If TabControl1.SelectedTab.Controls.Count = 0 Then
            Select Case TabControl1.SelectedTab.Name
                Case TabPage_find.Name
                    Dim f As New frmyw_sclcb_find
                    If f Is Nothing OrElse f.IsDisposed Then Exit Sub
                    f.Panmain.Visible = False
                    Add_Frm_To_Set(TabControl1.SelectedTab, f)
                    f.Find_SP_Window_FLag_SetAndRet = False
                Case TabPage_scjhb.Name
                    Dim f As New frmyw_scjhb
                    If f Is Nothing OrElse f.IsDisposed Then Exit Sub
                    f.Panmain.Visible = False
                    Add_Frm_To_Set(TabControl1.SelectedTab, f)
                Case TabPage_scjd.Name
                    Dim f As New frmyw_sclcb_jd
                    If f Is Nothing OrElse f.IsDisposed Then Exit Sub
                    f.panmain.Visible = False
                    Add_Frm_To_Set(TabControl1.SelectedTab, f)
            End Select
        End If
    End Sub
    Private Sub llbdshdj_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llb1new.LinkClicked, llb1wc.LinkClicked, llb1sh.LinkClicked, llb3new.LinkClicked, _
        llb3wc.LinkClicked, llb3sh.LinkClicked, llb7new.LinkClicked, llb7wc.LinkClicked, llb7sh.LinkClicked, llbdshdj.LinkClicked, llbwwcdj.LinkClicked
        ' The clicked label's Name is passed on, so which count list opens depends on the label
        ' names; renaming a label changes what Mdl_state receives.
        Mdl_state.Disp_djnum_window(Ywlx, CType(sender, LinkLabel).Name)
    End Sub
    Private Sub frmyw_scrwd_admin_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        disp_state()
    End Sub
    Private Sub btnsendmessage_Click(sender As System.Object, e As System.EventArgs) Handles btnsendmessage.Click
        Mdl_MainWindow_Menu.Menu_推送消息(Ywlx)
    End Sub
    Private Sub btnaddnew_Click(sender As System.Object, e As System.EventArgs) Handles btnaddnew.Click
        Mdl_MainWindow_Menu.Menu_产品生产流程_新增()
    End Sub
    Private Sub btndisprechistory_Click(sender As System.Object, e As System.EventArgs) Handles btndisprechistory.Click
        ' The history list uses only Ywlx and does not depend on the grid selection.
        Mdl_state.dgvhistory_load(Ywlx)
    End Sub

End Class
