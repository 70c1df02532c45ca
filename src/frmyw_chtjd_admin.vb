''' <summary>
''' Dashboard form for the document type held in Ywlx. It shows counts of unfinished and
''' pending-review documents, plus counts of new, reviewed and completed documents over today, the
''' last 3 days and the last 7 days. It also loads the dgvupyw grid. disp_state refreshes all of
''' this on Load, on the reload button or F2, and after Rec_sendmessage succeeds. A tab page's form
''' is created and embedded the first time that page is selected. The constructor closes the form
''' when the user lacks view permission.
''' </summary>
Public Class frmyw_chtjd_admin
    ''' <summary>
    ''' Document-type key passed to every MyState call, and the prefix of the permission name
    ''' checked in the constructor.
    ''' </summary>
    Dim Ywlx As String = "调价单"

    Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(Ywlx & "_查看单据", True, "") = False Then
            ' Exit Sub stops any further initialisation once the permission check fails.
            Me.Close()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Returns False and shows the exception text on any failure; labels filled before the failing
    ''' call keep their new values.
    ''' </summary>
    Private Function disp_state() As Boolean

        Try
            llbwwcdj.Text = MyState.Mdl_state.Get_Djnum_NO_WC(Ywlx).ToString
            llbdshdj.Text = MyState.Mdl_state.Get_Djnum_DSH(Ywlx).ToString

            Dim sjstart As DateTime = Now
            Dim sjend As DateTime = Now
            ' The strings are implicitly converted back to DateTime, so today's window runs from
            ' 00:00:00 to 23:59:59.
            sjstart = Now.ToString(OC_format_Date) & " 00:00:00"
            sjend = Now.ToString(OC_format_Date) & " 23:59:59"
            llb1new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, sjstart, sjend).ToString
            llb1sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, sjstart, sjend).ToString
            llb1wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, sjstart, sjend).ToString

            ' Only the start moves back while the end stays at today's 23:59:59, so the window
            ' covers 3 calendar days (on day 10 it runs from day 8 at 00:00:00).
            sjstart = Now.AddDays(-2).ToString(OC_format_Date) & " 00:00:00"
            llb3new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, sjstart, sjend).ToString
            llb3sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, sjstart, sjend).ToString
            llb3wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, sjstart, sjend).ToString

            ' Going back 6 days gives a 7-day window that includes today.
            sjstart = Now.AddDays(-6).ToString(OC_format_Date) & " 00:00:00"
            llb7new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, sjstart, sjend).ToString
            llb7sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, sjstart, sjend).ToString
            llb7wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, sjstart, sjend).ToString

            MyState.Mdl_state.dgvupyw_load(dgvupyw, Ywlx)


            Return True
        Catch ex As Exception
            MessageBox.Show("显示状态失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function


    Private Sub btnupywlookdj_Click(sender As System.Object, e As System.EventArgs) Handles btnupywlookdj.Click, dgvupyw.DoubleClick
        MyState.Mdl_state.Look_Dj(dgvupyw)
    End Sub

    Private Sub btnrec_Click(sender As System.Object, e As System.EventArgs) Handles btnrec.Click
        ' Counts are refreshed only when Rec_sendmessage reports True.
        If MyState.Mdl_state.Rec_sendmessage(dgvupyw) Then
            disp_state()
        End If
    End Sub

    Private Sub frmyw_scrwd_Find_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                ' F2 has an effect only while the reload button is both visible and enabled.
                If btnreload.Visible = True And btnreload.Enabled = True Then btnreload_Click(Me, Nothing)
        End Select
    End Sub


    Private Sub btnreload_Click(sender As System.Object, e As System.EventArgs) Handles btnreload.Click
        disp_state()
    End Sub

    Private Sub Add_Frm_To_Set(ByRef Tb As TabPage, ByRef f As Form)

        f.WindowState = FormWindowState.Normal
        f.ControlBox = False
        f.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        f.Dock = DockStyle.Fill
        ' TopLevel must be False before the form is added to the tab's Controls, because WinForms
        ' rejects adding a top-level form to a control.
        f.TopLevel = False
        Tb.Controls.Add(f)
        f.Show()
    End Sub

    Private Sub TabControl1_Click(sender As System.Object, e As System.EventArgs) Handles TabControl1.Click
        ' Clicking the close tab closes this whole form.
        If TabControl1.SelectedTab.Name = TabPage_close.Name Then
            Me.Close()
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TabControl1.SelectedIndexChanged

        LBmain.Text = TabControl1.SelectedTab.Text

        ' An empty tab is treated as not yet loaded, so the find form is created at most once per
        ' tab.
        If TabControl1.SelectedTab.Controls.Count = 0 Then

            Dim Form_find As frmyw_chtjd_find
            Select Case TabControl1.SelectedTab.Name
                Case TabPage_find.Name

                    Form_find = New frmyw_chtjd_find
                    If Form_find Is Nothing OrElse Form_find.IsDisposed Then
                        Exit Sub
                    End If


                    Form_find.Panmain.Visible = False
                    Add_Frm_To_Set(TabControl1.SelectedTab, Form_find)
                    Form_find.Find_SP_Window_FLag_SetAndRet = False
            End Select
        End If
    End Sub

    Private Sub llbdshdj_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llbdshdj.LinkClicked, llbwwcdj.LinkClicked, llb1sh.LinkClicked, llb3sh.LinkClicked, llb7sh.LinkClicked, llb1wc.LinkClicked, llb7wc.LinkClicked, llb3wc.LinkClicked, llb1new.LinkClicked, llb3new.LinkClicked, llb7new.LinkClicked
        ' The clicked label's Name tells Disp_djnum_window which of the eleven counts to list.
        MyState.Mdl_state.Disp_djnum_window(Ywlx, DirectCast(sender, LinkLabel).Name)
    End Sub

    Private Sub btnsendmessage_Click(sender As System.Object, e As System.EventArgs) Handles btnsendmessage.Click

        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_推送消息(Ywlx)

    End Sub

    Private Sub frmyw_scrwd_admin_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        disp_state()

    End Sub

    Private Sub btnaddnew_Click(sender As System.Object, e As System.EventArgs) Handles btnaddnew.Click

        ' Opens the document-entry window through the main menu module rather than from this form.
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_存货调价()
    End Sub

    Private Sub btndisprechistory_Click(sender As Object, e As EventArgs) Handles btndisprechistory.Click
        MyState.Mdl_state.dgvhistory_load(Ywlx)
    End Sub
End Class
