' An admin panel for the document type held in Ywlx. It checks the user's view permission when
' built, then fills link-label counts and a pending-items grid through Mdl_state. disp_state is
' the one refresh path: it runs on load, from the reload button or F2, and after a successful
' Rec_sendmessage. The search tab gets its embedded child form only the first time it is selected,
' and picking the close tab closes this window. Buttons, count labels and the grid double-click
' each hand off to Mdl_state or Mdl_MainWindow_Menu, keyed by Ywlx.
Imports System.Windows.Forms
Imports lanrinia.MyState
Imports lanrinia.MyYgxx
Imports lanrinia.MainWindow_Menu
Public Class frmyw_cgdhd_admin
    ''' <summary>
    ''' Every Mdl_state and menu call receives this value, and it prefixes the permission name, so
    ''' it binds the whole form to one document type.
    ''' </summary>
    Dim Ywlx As String = "采购到货单"
    Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If Mdl_相关函数_员工.OC_Check_Ygqx(Ywlx & "_查看单据", True, "") = False Then Me.Close() : Exit Sub

    End Sub

    ''' <summary>
    ''' If any query throws, the error is shown and False is returned. Labels set before the failure
    ''' keep their new text, and later ones keep their old text.
    ''' </summary>
    Private Function disp_state() As Boolean
        Try
            llbwwcdj.Text = Mdl_state.Get_Djnum_NO_WC(Ywlx).ToString
            llbdshdj.Text = Mdl_state.Get_Djnum_DSH(Ywlx).ToString

            Dim D1, D2 As DateTime
            D1 = Now
            D2 = Now
            ' The today window runs from 00:00:00 to 23:59:59. The string converts to DateTime
            ' implicitly, so it must parse in the current culture.
            D1 = Now.ToString(OC_format_Date) & " 00:00:00"
            D2 = Now.ToString(OC_format_Date) & " 23:59:59"

            llb1new.Text = Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, D1, D2).ToString
            llb1sh.Text = Mdl_state.Get_Djnum_Time_SH(Ywlx, D1, D2).ToString
            llb1wc.Text = Mdl_state.Get_Djnum_Time_WC(Ywlx, D1, D2).ToString

            ' D2 still holds today's 23:59:59, so this is a three-day window; on the 10th it runs
            ' from the 8th 00:00:00 to the 10th 23:59:59.
            D1 = CDate(Now.AddDays(-2).ToString(OC_format_Date) & " 00:00:00")
            llb3new.Text = Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, D1, D2).ToString
            llb3sh.Text = Mdl_state.Get_Djnum_Time_SH(Ywlx, D1, D2).ToString
            llb3wc.Text = Mdl_state.Get_Djnum_Time_WC(Ywlx, D1, D2).ToString

            ' This is a seven-day window ending with today; on the 10th it starts at the 4th
            ' 00:00:00.
            D1 = CDate(Now.AddDays(-6).ToString(OC_format_Date) & " 00:00:00")
            llb7new.Text = Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, D1, D2).ToString
            llb7sh.Text = Mdl_state.Get_Djnum_Time_SH(Ywlx, D1, D2).ToString
            llb7wc.Text = Mdl_state.Get_Djnum_Time_WC(Ywlx, D1, D2).ToString

            Mdl_state.dgvupyw_load(dgvupyw, Ywlx)

            Return True
        Catch ex As Exception
            MessageBox.Show("显示状态失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    Private Sub btnupywlookdj_Click(sender As System.Object, e As System.EventArgs) Handles btnupywlookdj.Click, dgvupyw.DoubleClick
        Mdl_state.Look_Dj(dgvupyw)
    End Sub
    Private Sub btnrec_Click(sender As Object, e As EventArgs) Handles btnrec.Click
        ' The counts are refreshed only when Rec_sendmessage reports success.
        If Mdl_state.Rec_sendmessage(dgvupyw) Then
            disp_state()
        End If
    End Sub


    Private Sub frmyw_scrwd_Find_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                ' F2 reloads only while the reload button is both visible and enabled.
                If btnreload.Visible = True And btnreload.Enabled = True Then btnreload_Click(Me, Nothing)
        End Select
    End Sub
    Private Sub btnreload_Click(sender As System.Object, e As System.EventArgs) Handles btnreload.Click
        disp_state()
    End Sub


    ''' <summary>
    ''' TopLevel must be False before the form is added to the tab, because a top-level form cannot
    ''' be a child control. Dock Fill then sizes it to the page.
    ''' </summary>
    Private Sub Add_Frm_To_Set(ByRef Tb As TabPage, ByRef f As Form)
        f.WindowState = FormWindowState.Normal
        f.ControlBox = False
        f.FormBorderStyle = False
        f.Dock = DockStyle.Fill
        f.TopLevel = False
        Tb.Controls.Add(f)
        f.Show()
    End Sub

    Private Sub TabControl1_Click(sender As Object, e As EventArgs) Handles TabControl1.Click
        ' The close tab works as a close button for the whole window.
        If TabControl1.SelectedTab.Name = TabPage_close.Name Then Me.Close() : Exit Sub

    End Sub
    Private Sub TabControl1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        LBmain.Text = TabControl1.SelectedTab.Text
        ' A tab that already has controls already holds its form, so each embedded form is created
        ' only once and then kept.
        If TabControl1.SelectedTab.Controls.Count <> 0 Then
            Exit Sub
        End If

        Select Case TabControl1.SelectedTab.Name
            Case TabPage_find.Name
                Dim TFind As New frmyw_cgdhd_find
                If TFind Is Nothing OrElse TFind.IsDisposed Then
                    Exit Sub
                End If
                TFind.Panmain.Visible = False
                Add_Frm_To_Set(TabControl1.SelectedTab, TFind)
                TFind.Find_SP_Window_FLag_SetAndRet = False

        End Select
    End Sub

    Private Sub llbdshdj_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbdshdj.LinkClicked, llbwwcdj.LinkClicked, llb1new.LinkClicked, llb1sh.LinkClicked, llb1wc.LinkClicked, llb3new.LinkClicked, llb3sh.LinkClicked, llb3wc.LinkClicked, llb7new.LinkClicked, llb7sh.LinkClicked, llb7wc.LinkClicked
        ' The clicked label's control name is the key passed on, so renaming a label changes which
        ' count is opened.
        Mdl_state.Disp_djnum_window(Ywlx, CType(sender, LinkLabel).Name)
    End Sub

    Private Sub btnsendmessage_Click(sender As System.Object, e As System.EventArgs) Handles btnsendmessage.Click
        Mdl_MainWindow_Menu.Menu_推送消息(Ywlx)
    End Sub

    Private Sub frmyw_scrwd_admin_Load(sender As Object, e As EventArgs) Handles Me.Load
        disp_state()
    End Sub

    Private Sub btnaddnew_Click(sender As System.Object, e As System.EventArgs) Handles btnaddnew.Click

        Mdl_MainWindow_Menu.Menu_采购到货()

    End Sub

    Private Sub btndisprechistory_Click(sender As System.Object, e As System.EventArgs) Handles btndisprechistory.Click
        Mdl_state.dgvhistory_load(Ywlx)
    End Sub
End Class
