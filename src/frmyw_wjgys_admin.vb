' Shows a dashboard for the business type held in Ywlx. The constructor checks the view permission
' first. On load, and again on reload (button or F2), disp_state fills the link labels with
' document counts and refreshes the grid. Clicking a count label opens a document list, and tab
' pages host embedded forms that are created the first time each page is selected.
Imports Newtonsoft.Json
Imports lanrinia.MyYgxx
Imports lanrinia.MyState
Imports lanrinia.MainWindow_Menu
Public Class frmyw_wjgys_admin
    ''' <summary>
    ''' Ywlx is the business-type key passed to every helper, and the permission name is built by
    ''' appending a suffix to it.
    ''' </summary>
    Dim Ywlx As String = "外加工验收单"

    Public Sub New()


        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If OC_Check_Ygqx(Ywlx & "_查看单据", True, "") = False Then
            Me.Close()
            Exit Sub
        End If

    End Sub

    Private Function disp_state() As Boolean
        Try
            ' These two counts cover all dates and use no time window.
            llbwwcdj.Text = Get_Djnum_NO_WC(Ywlx).ToString
            llbdshdj.Text = Get_Djnum_DSH(Ywlx).ToString

            Dim t As DateTime = Now
            Dim t2 As DateTime = Now
            ' Implicit string-to-DateTime conversion, so OC_format_Date must produce text that
            ' parses back under the current culture. The window runs from 00:00:00 to 23:59:59 of
            ' today.
            t = Now.ToString(OC_format_Date) & " 00:00:00"
            t2 = Now.ToString(OC_format_Date) & " 23:59:59"
            llb1new.Text = Get_Djnum_Time_NewAdd(Ywlx, t, t2).ToString
            llb1sh.Text = Get_Djnum_Time_SH(Ywlx, t, t2).ToString
            llb1wc.Text = Get_Djnum_Time_WC(Ywlx, t, t2).ToString

            ' Only the start moves back and t2 stays at today's end. On the 10th this covers the
            ' 8th 00:00:00 to the 10th 23:59:59, which is three calendar days.
            t = Now.AddDays(-2).ToString(OC_format_Date) & " 00:00:00"
            llb3new.Text = Get_Djnum_Time_NewAdd(Ywlx, t, t2).ToString
            llb3sh.Text = Get_Djnum_Time_SH(Ywlx, t, t2).ToString
            llb3wc.Text = Get_Djnum_Time_WC(Ywlx, t, t2).ToString


            ' The end stays at t2. On the 10th the start is the 4th at 00:00:00, which gives seven
            ' calendar days.
            t = Now.AddDays(-6).ToString(OC_format_Date) & " 00:00:00"
            llb7new.Text = Get_Djnum_Time_NewAdd(Ywlx, t, t2).ToString
            llb7sh.Text = Get_Djnum_Time_SH(Ywlx, t, t2).ToString
            llb7wc.Text = Get_Djnum_Time_WC(Ywlx, t, t2).ToString

            ' The grid reloads last, so any exception in the counts skips it; the catch reports
            ' the error and returns False.
            dgvupyw_load(dgvupyw, Ywlx)
            Return True
        Catch ex As Exception
            MessageBox.Show("显示状态失败!" & vbCrLf & ex.Message)
            Return False
        End Try


    End Function


    Private Sub btnupywlookdj_Click(sender As System.Object, e As System.EventArgs) Handles btnupywlookdj.Click, dgvupyw.DoubleClick

        Look_Dj(dgvupyw)

    End Sub

    Private Sub btnrec_Click(sender As System.Object, e As System.EventArgs) Handles btnrec.Click
        Dim rst As Boolean
        ' The counts and grid are refreshed only when Rec_sendmessage reports success.
        rst = Rec_sendmessage(dgvupyw)
        If rst = True Then
            disp_state()
        End If

    End Sub

    Private Sub frmyw_scrwd_Find_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                ' F2 behaves like the reload button only while that button is both visible and
                ' enabled.
                If btnreload.Visible = True And btnreload.Enabled = True Then
                    btnreload_Click(Me, Nothing)
                End If
        End Select
    End Sub

    Private Sub btnreload_Click(sender As System.Object, e As System.EventArgs) Handles btnreload.Click


        disp_state()


    End Sub

    ''' <summary>
    ''' Turns a form into a borderless child that fills the tab page; TopLevel must be False,
    ''' because WinForms refuses to add a top-level form to a control collection.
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
        ' Selecting the close tab and clicking it closes this whole form.
        If (TabControl1.SelectedTab.Name = TabPage_close.Name) Then

            Me.Close()
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        LBmain.Text = TabControl1.SelectedTab.Text

        ' An empty page has not been populated yet, so each embedded form is built only on the
        ' first visit to its page.
        If (TabControl1.SelectedTab.Controls.Count = 0) Then   '如果对象的里面控件集合为0


            Select Case TabControl1.SelectedTab.Name

                Case TabPage_find.Name


                    Dim k As frmyw_wjgys_find = New frmyw_wjgys_find
                    If k Is Nothing OrElse k.IsDisposed = True Then Exit Sub
                    k.Panmain.Visible = False
                    Add_Frm_To_Set(TabControl1.SelectedTab, k)
                    ' The flag is set after the form is embedded and shown.
                    k.Find_SP_Window_FLag_SetAndRet = False

            End Select

        End If

    End Sub

  
    ''' <summary>
    ''' One handler serves all eleven count labels; the sender's Name tells Disp_djnum_window which
    ''' count was clicked.
    ''' </summary>
    Private Sub llbdshdj_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbdshdj.LinkClicked, llbwwcdj.LinkClicked, llb7new.LinkClicked, llb7sh.LinkClicked, llb7wc.LinkClicked, llb1new.LinkClicked, llb1sh.LinkClicked, llb1wc.LinkClicked, llb3new.LinkClicked, llb3sh.LinkClicked, llb3wc.LinkClicked

        Disp_djnum_window(Ywlx, CType(sender, LinkLabel).Name)

    End Sub

    Private Sub btnsendmessage_Click(sender As System.Object, e As System.EventArgs) Handles btnsendmessage.Click

        Menu_推送消息(Ywlx)


    End Sub

    Private Sub frmyw_scrwd_admin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        disp_state()
    End Sub

    Private Sub btnaddnew_Click(sender As System.Object, e As System.EventArgs) Handles btnaddnew.Click

        Menu_外加工验收()

    End Sub

    Private Sub btndisprechistory_Click(sender As System.Object, e As System.EventArgs) Handles btndisprechistory.Click
        ' History is loaded only on request, separately from disp_state.
        dgvhistory_load(Ywlx)
    End Sub
End Class
