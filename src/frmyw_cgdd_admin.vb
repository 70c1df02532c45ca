' Builds a dashboard form for the business type held in Ywlx. The constructor checks a view
' permission and closes the form if the check fails. On load, on the reload button and on F2,
' disp_state fills the link labels with numbers from Mdl_state for today, three days and seven
' days, then reloads the dgvupyw grid. Clicks on the labels, the grid and the buttons hand Ywlx or
' the grid to Mdl_state or Mdl_MainWindow_Menu. The search tab's form is created the first time
' that tab is selected and is embedded in the tab page.
Imports lanrinia.MyYgxx
Imports lanrinia.MyState
Imports lanrinia.MainWindow_Menu

Public Class frmyw_cgdd_admin
    ''' <summary>
    ''' Ywlx is passed to every Mdl_state and menu call, and it prefixes the permission name checked
    ''' in New, so changing it changes both the data shown and the permission required.
    ''' </summary>
    Private Ywlx As String = "采购订单"

    Public Sub New()
        MyBase.New
        InitializeComponent()
        ' When the permission check returns False, the form closes during construction and no
        ' further setup runs.
        If OC_Check_Ygqx(Ywlx & "_查看单据", True, "") = False Then
            Me.Close()
            Exit Sub
        Else
        End If
    End Sub
    ''' <summary>
    ''' If any call throws, the error message is shown and False is returned; labels filled before
    ''' the failure keep their new values. No caller shown here reads the result.
    ''' </summary>
    Private Function disp_state() As Boolean
        Try
            llbwwcdj.Text = Mdl_state.Get_Djnum_NO_WC(Ywlx).ToString()
            llbdshdj.Text = Mdl_state.Get_Djnum_DSH(Ywlx).ToString()

            Dim dtime As Date = Now()
            Dim dtime2 As Date = Now()
            ' The day window runs from 00:00:00 to 23:59:59 of today, and its end (dtime2) is
            ' reused unchanged for the 3-day and 7-day counts below.
            dtime = CDate(Now.ToString(OC_format_Date) & " 00:00:00")
            dtime2 = CDate(Now.ToString(OC_format_Date) & " 23:59:59")
            llb1new.Text = Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, dtime, dtime2).ToString()
            llb1sh.Text = Mdl_state.Get_Djnum_Time_SH(Ywlx, dtime, dtime2).ToString()
            llb1wc.Text = Mdl_state.Get_Djnum_Time_WC(Ywlx, dtime, dtime2).ToString()

            ' AddDays(-2) covers three calendar days including today. For example, on the 10th the
            ' range is the 8th 00:00:00 to the 10th 23:59:59.
            dtime = CDate(Now.AddDays(-2).ToString(OC_format_Date) & " 00:00:00")
            llb3new.Text = Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, dtime, dtime2).ToString()
            llb3sh.Text = Mdl_state.Get_Djnum_Time_SH(Ywlx, dtime, dtime2).ToString()
            llb3wc.Text = Mdl_state.Get_Djnum_Time_WC(Ywlx, dtime, dtime2).ToString()

            ' AddDays(-6) covers seven days including today. On the 10th it starts at the 4th
            ' 00:00:00.
            dtime = CDate(Now.AddDays(-6).ToString(OC_format_Date) & " 00:00:00")
            llb7new.Text = Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, dtime, dtime2).ToString()
            llb7sh.Text = Mdl_state.Get_Djnum_Time_SH(Ywlx, dtime, dtime2).ToString()
            llb7wc.Text = Mdl_state.Get_Djnum_Time_WC(Ywlx, dtime, dtime2).ToString()

            ' The grid loads after all the counts, so a failing count leaves the grid showing its
            ' earlier contents.
            Mdl_state.dgvupyw_load(Me.dgvupyw, Ywlx)
            Return True
        Catch ex As Exception
            MessageBox.Show("显示状态失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    Private Sub btnupywlookdj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnupywlookdj.Click, dgvupyw.DoubleClick
        Mdl_state.Look_Dj(dgvupyw)
    End Sub

    Private Sub btnrec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnrec.Click
        ' The counts and the grid are refreshed only when Rec_sendmessage reports success.
        If Mdl_state.Rec_sendmessage(dgvupyw) Then
            disp_state()
        End If
    End Sub

    Private Sub frmyw_scrwd_Find_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                ' F2 runs the reload only when the button is visible and enabled, so the key
                ' cannot get past a hidden or disabled button.
                If btnreload.Visible = True And btnreload.Enabled = True Then
                    btnreload_Click(Me, Nothing)
                End If
        End Select
    End Sub
    Private Sub btnreload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnreload.Click
        disp_state()
    End Sub
    ''' <summary>
    ''' Turns a form into a borderless child that fills the tab page. TopLevel must be False before
    ''' the form is added to Controls, because WinForms rejects adding a top-level form as a child.
    ''' </summary>
    Private Sub Add_Frm_To_Set(ByRef Tb As TabPage, ByRef f As Form)
        f.WindowState = FormWindowState.Normal
        f.ControlBox = False
        f.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        f.Dock = System.Windows.Forms.DockStyle.Fill
        f.TopLevel = False
        Tb.Controls.Add(f)
        f.Show()
    End Sub
    Private Sub TabControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        ' Selecting the close tab page closes this whole form, so that page works as a close
        ' button.
        If TabControl1.SelectedTab.Name = TabPage_close.Name Then
            Me.Close()
        End If
    End Sub
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        LBmain.Text = TabControl1.SelectedTab.Text
        ' An empty page has not been filled yet, so each tab's form is created only once and is
        ' reused on later selections.
        If TabControl1.SelectedTab.Controls.Count = 0 Then
            Dim frm查询 As frmyw_cgdd_find
            Select Case TabControl1.SelectedTab.Name
                Case TabPage_find.Name
                    '''''''''这里设定加载的窗体
                    frm查询 = New frmyw_cgdd_find

                    ' If the new form is already disposed, the page stays empty and the next
                    ' selection of the tab tries again.
                    If frm查询 Is Nothing OrElse frm查询.IsDisposed Then
                        Exit Sub
                    End If
                    frm查询.Panmain.Visible = False
                    '''''''''''''上面设定加载的窗体
                    Add_Frm_To_Set(TabControl1.SelectedTab, frm查询)
                    frm查询.Find_SP_Window_FLag_SetAndRet = False
            End Select
        End If
    End Sub

    Private Sub llbdshdj_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbdshdj.LinkClicked, llbwwcdj.LinkClicked, llb1new.LinkClicked, llb3new.LinkClicked, llb7new.LinkClicked, llb1sh.LinkClicked, llb3sh.LinkClicked, llb7sh.LinkClicked, llb1wc.LinkClicked, llb3wc.LinkClicked, llb7wc.LinkClicked
        ' All eleven count labels share this handler, and the clicked label's Name tells
        ' Disp_djnum_window which count to open, so renaming a label changes what gets passed.
        Mdl_state.Disp_djnum_window(Ywlx, CType(sender, LinkLabel).Name)
    End Sub

    Private Sub btnsendmessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsendmessage.Click
        Mdl_MainWindow_Menu.Menu_推送消息(Ywlx)
    End Sub

    Private Sub frmyw_scrwd_admin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        disp_state()
    End Sub

    Private Sub btnaddnew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaddnew.Click
        Mdl_MainWindow_Menu.Menu_采购订单()
    End Sub
    
    Private Sub btndisprechistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndisprechistory.Click
        Mdl_state.dgvhistory_load(Ywlx)
    End Sub
End Class
