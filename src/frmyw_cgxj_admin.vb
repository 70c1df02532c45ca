' Shows a status dashboard for purchase-inquiry documents, with every query keyed by the
' business-type string Ywlx. The constructor checks the user's view permission. On Load,
' disp_state fills the link labels with document counts and loads the dgvupyw grid. The reload
' button, F2 and a successful receive in btnrec all rerun disp_state to refresh it. Tabs load an
' embedded search form the first time they are selected, and each count label opens a detail
' window for the count it shows.
Imports lanrinia.MyState
Imports lanrinia.MyYgxx

Public Class frmyw_cgxj_admin
#Region "变量定义"
    Dim Ywlx As String = "采购询价"
#End Region

#Region "初始化"
    Public Sub New()
        InitializeComponent()
        ' When the permission check returns False, the form is closed and construction stops
        ' without doing anything else.
        If Not Mdl_相关函数_员工.OC_Check_Ygqx(Ywlx & "_查看单据", True, "") Then
            Me.Close()
            Exit Sub
        End If
    End Sub

#End Region

#Region "运行状态"
    ''' <summary>
    ''' Returns True on success and False after showing the error, but every caller in this class
    ''' discards the result.
    ''' </summary>
    Private Function disp_state() As Boolean
        Try
            Me.llbwwcdj.Text = Mdl_state.Get_Djnum_NO_WC(Ywlx).ToString
            Me.llbdshdj.Text = Mdl_state.Get_Djnum_DSH(Ywlx).ToString


            Dim Start_time As Date = Now
            Dim end_time As Date = Now

            ' Joining the date-only text with a time gives the string range from today 00:00:00 to
            ' 23:59:59, which is implicitly converted back to Date.
            Start_time = Now.ToString(OC_format_Date) & " 00:00:00"
            end_time = Now.ToString(OC_format_Date) & " 23:59:59"

            Me.llb1new.Text = Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, Start_time, end_time).ToString
            Me.llb1sh.Text = Mdl_state.Get_Djnum_Time_SH(Ywlx, Start_time, end_time).ToString
            Me.llb1wc.Text = Mdl_state.Get_Djnum_Time_WC(Ywlx, Start_time, end_time).ToString

            ' end_time stays at today 23:59:59. AddDays(-2) covers today plus two earlier days:
            ' run on the 10th, the range starts the 8th at 00:00:00.
            Start_time = Now.AddDays(-2).ToString(OC_format_Date) & " 00:00:00"

            Me.llb3new.Text = Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, Start_time, end_time).ToString
            Me.llb3sh.Text = Mdl_state.Get_Djnum_Time_SH(Ywlx, Start_time, end_time).ToString
            Me.llb3wc.Text = Mdl_state.Get_Djnum_Time_WC(Ywlx, Start_time, end_time).ToString

            ' This gives a seven-day window (today plus six earlier days). Run on the 10th, it
            ' starts the 4th at 00:00:00.
            Start_time = Now.AddDays(-6).ToString(OC_format_Date) & " 00:00:00"

            Me.llb7new.Text = Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, Start_time, end_time).ToString
            Me.llb7sh.Text = Mdl_state.Get_Djnum_Time_SH(Ywlx, Start_time, end_time).ToString
            Me.llb7wc.Text = Mdl_state.Get_Djnum_Time_WC(Ywlx, Start_time, end_time).ToString

            Call Mdl_state.dgvupyw_load(Me.dgvupyw, Ywlx)

            Return True
        Catch ex As Exception
            MessageBox.Show("显示状态失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
    Private Sub btnupywlookdj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnupywlookdj.Click, dgvupyw.DoubleClick
        Call Mdl_state.Look_Dj(Me.dgvupyw)
    End Sub
    Private Sub btnrec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnrec.Click
        ' The grid and counts are refreshed only when the receive reports success.
        If Mdl_state.Rec_sendmessage(Me.dgvupyw) Then
            Call disp_state()
        End If
    End Sub
    Private Sub frmyw_scrwd_Find_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode

            Case Keys.F2
                ' F2 reloads only when the reload button is visible and enabled, so it has the
                ' same availability as the button. Passing Nothing is harmless because the handler
                ' ignores its arguments.
                If Me.btnreload.Visible And Me.btnreload.Enabled Then Call btnreload_Click(Me, Nothing)

        End Select
    End Sub
    Private Sub btnreload_Click(sender As Object, e As EventArgs) Handles btnreload.Click
        Call disp_state()
    End Sub
#End Region

#Region "TAB切换、关闭事件"
    ''' <summary>
    ''' TopLevel must be False before the form is added to the tab's Controls, because WinForms
    ''' rejects adding a top-level form as a child control.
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
        ' The close tab is used as a button: selecting and clicking it closes the whole form.
        If Me.TabControl1.SelectedTab.Name = Me.TabPage_close.Name Then
            Me.Close()
        End If
    End Sub
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Me.LBmain.Text = Me.TabControl1.SelectedTab.Text

        ' A tab that already has controls was filled earlier, so the find form is built once and
        ' reused on later switches.
        If Me.TabControl1.SelectedTab.Controls.Count = 0 Then
            Select Case Me.TabControl1.SelectedTab.Name
                Case Me.TabPage_find.Name
                    Dim muljg_find As New frmyw_cgxj_find
                    If Not muljg_find Is Nothing AndAlso Not muljg_find.IsDisposed Then
                    Else
                        Exit Sub
                    End If
                    muljg_find.Panmain.Visible = False
                    Call Add_Frm_To_Set(Me.TabControl1.SelectedTab, muljg_find)
                    muljg_find.Find_SP_Window_FLag_SetAndRet = False
            End Select
        End If
    End Sub
    ''' <summary>
    ''' One handler serves all eleven count labels, and the clicked label's Name tells
    ''' Disp_djnum_window which count and time range to show.
    ''' </summary>
    Private Sub llbdshdj_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbdshdj.LinkClicked, llbwwcdj.LinkClicked, llb1new.LinkClicked, llb1sh.LinkClicked, llb1wc.LinkClicked, llb3new.LinkClicked, llb7wc.LinkClicked, llb7sh.LinkClicked, llb7new.LinkClicked, llb3wc.LinkClicked, llb3sh.LinkClicked
        Call Mdl_state.Disp_djnum_window(Ywlx, CType(sender, LinkLabel).Name)
    End Sub
#End Region

    Private Sub btnsendmessage_Click(sender As Object, e As EventArgs) Handles btnsendmessage.Click
        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_推送消息(Ywlx)
    End Sub
    Private Sub frmyw_scrwd_admin_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call disp_state()
    End Sub

    Private Sub btnaddnew_Click(sender As Object, e As EventArgs) Handles btnaddnew.Click
        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购询价()
    End Sub

    Private Sub btndisprechistory_Click(sender As Object, e As EventArgs) Handles btndisprechistory.Click
        Call Mdl_state.dgvhistory_load(Ywlx)
    End Sub
End Class
