' A dashboard for the 外加工到货单 business type. The constructor closes the form if the user lacks the
' view permission. disp_state runs on Load, on reload or F2, and after a successful receive. It
' fills counts of unfinished and pending-review documents, plus new, reviewed and completed counts
' for today, 3 days and 7 days, and loads the pushed-documents grid. Tabs lazily embed the find
' form, link labels open per-count lists, and a close tab shuts the form.
Imports System.Windows.Forms
Imports lanrinia.MyState
Imports lanrinia.MyYgxx
Imports lanrinia.MainWindow_Menu

Public Class frmyw_wjgdhd_admin
    ''' <summary>
    ''' Business-type key passed to every Mdl_state and menu call, and prefixed to the permission
    ''' name checked in New.
    ''' </summary>
    Dim Ywlx As String = "外加工到货单"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If OC_Check_Ygqx(Ywlx & "_查看单据", True, "") = False Then
            Me.Close()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when every count and the grid loaded. On any exception it shows the
    ''' message and returns False, leaving labels set before the failure updated and the rest
    ''' unchanged. All callers ignore the result.
    ''' </summary>
    Private Function disp_state() As Boolean
        Try
            llbwwcdj.Text = Mdl_state.Get_Djnum_NO_WC(Ywlx).ToString()
            llbdshdj.Text = Mdl_state.Get_Djnum_DSH(Ywlx).ToString()

            '刷新 新增单据数量

            Dim tstart As DateTime = Now
            Dim tend As DateTime = Now
            ' Today's window runs from 00:00:00 to 23:59:59. The string is turned into a DateTime,
            ' so OC_format_Date must give a date the current culture can parse back.
            tstart = Now.ToString(OC_format_Date) & " 00:00:00"
            tend = Now.ToString(OC_format_Date) & " 23:59:59"
            llb1new.Text = Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, tstart, tend).ToString()
            llb1sh.Text = Mdl_state.Get_Djnum_Time_SH(Ywlx, tstart, tend).ToString()
            llb1wc.Text = Mdl_state.Get_Djnum_Time_WC(Ywlx, tstart, tend).ToString()

            '刷新 近3天
            tstart = Now.AddDays(-2).ToString(OC_format_Date) & " 00:00:00"
            ' The 3-day window is today plus the two days before it, and tend still ends today. On
            ' the 10th it runs from the 8th 00:00:00 to the 10th 23:59:59.
            llb3new.Text = Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, tstart, tend).ToString()
            llb3sh.Text = Mdl_state.Get_Djnum_Time_SH(Ywlx, tstart, tend).ToString()
            llb3wc.Text = Mdl_state.Get_Djnum_Time_WC(Ywlx, tstart, tend).ToString()

            '刷新 近7天
            tstart = Now.AddDays(-6).ToString(OC_format_Date) & " 00:00:00"
            llb7new.Text = Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, tstart, tend).ToString()
            llb7sh.Text = Mdl_state.Get_Djnum_Time_SH(Ywlx, tstart, tend).ToString()
            llb7wc.Text = Mdl_state.Get_Djnum_Time_WC(Ywlx, tstart, tend).ToString()

            '显示上级部门推送的待处理单据
            Mdl_state.dgvupyw_load(dgvupyw, Ywlx)

            Return True
        Catch ex As Exception
            MessageBox.Show("显示状态失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' A button click and a grid double-click both open the selected pushed document.
    ''' </summary>
    Private Sub btnupywlookdj_Click(sender As Object, e As EventArgs) Handles btnupywlookdj.Click, dgvupyw.DoubleClick
        Mdl_state.Look_Dj(dgvupyw)
    End Sub

    Private Sub btnrec_Click(sender As Object, e As EventArgs) Handles btnrec.Click
        ' The counts and grid are refreshed only when receiving reports success.
        If Mdl_state.Rec_sendmessage(dgvupyw) Then
            disp_state()
        End If
    End Sub

    Private Sub frmyw_scrwd_Find_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                ' F2 reloads only while the reload button is both visible and enabled.
                If btnreload.Visible = True And btnreload.Enabled = True Then
                    btnreload_Click(Me, Nothing)
                End If

        End Select
    End Sub

    Private Sub btnreload_Click(sender As Object, e As EventArgs) Handles btnreload.Click
        disp_state()
    End Sub
    ''' <summary>
    ''' Embeds a form as a borderless child that fills the tab. TopLevel must be False before
    ''' Controls.Add, because WinForms refuses to add a top-level control.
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


    Private Sub TabControl1_Click(sender As Object, e As EventArgs) Handles TabControl1.Click
        ' Clicking the close tab closes this whole form.
        If TabControl1.SelectedTab.Name = TabPage_close.Name Then
            Me.Close()
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        LBmain.Text = TabControl1.SelectedTab.Text
        ' A tab is filled only while it is empty, so the find form is created once and reused on
        ' later visits.
        If TabControl1.SelectedTab.Controls.Count = 0 Then
            Select Case TabControl1.SelectedTab.Name
                Case TabPage_find.Name
                    Dim f As New frmyw_wjgdhd_find
                    ' If the new form was disposed during construction, nothing is embedded and
                    ' the tab stays empty, so the next selection tries again.
                    If f Is Nothing OrElse f.IsDisposed = True Then
                        Exit Sub
                    End If
                    f.Panmain.Visible = False
                    Add_Frm_To_Set(TabControl1.SelectedTab, f)
                    f.Find_SP_Window_FLag_SetAndRet = False
            End Select
        End If
    End Sub

    Private Sub llbdshdj_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llbdshdj.LinkClicked, llb7wc.LinkClicked, llb1wc.LinkClicked, llb3wc.LinkClicked, llb1sh.LinkClicked, llb3new.LinkClicked, llb3sh.LinkClicked, llb1new.LinkClicked, llb7new.LinkClicked, llb7sh.LinkClicked, llbwwcdj.LinkClicked
        ' One handler serves all eleven count labels. The sender's Name tells Disp_djnum_window
        ' which count to list.
        Mdl_state.Disp_djnum_window(Ywlx, CType(sender, LinkLabel).Name)
    End Sub

    Private Sub btnsendmessage_Click(sender As Object, e As EventArgs) Handles btnsendmessage.Click
        Mdl_MainWindow_Menu.Menu_推送消息(Ywlx)
    End Sub

    ''' <summary>
    ''' Loads the counts once when the form opens.
    ''' </summary>
    Private Sub frmyw_scrwd_admin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        disp_state()
    End Sub

    Private Sub btnaddnew_Click(sender As Object, e As EventArgs) Handles btnaddnew.Click
        Mdl_MainWindow_Menu.Menu_外加工到货()
    End Sub

    Private Sub btndisprechistory_Click(sender As Object, e As EventArgs) Handles btndisprechistory.Click
        Mdl_state.dgvhistory_load(Ywlx)
    End Sub
End Class
