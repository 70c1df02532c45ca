''' <summary>
''' A dashboard form for the single business type held in Ywlx. Construction first checks the
''' viewing permission and closes the form when it is denied. On load, on the reload button and on
''' F2, disp_state fills the link labels with document counts from Mdl_state and reloads the dgvupyw
''' grid. Clicking a count label opens the matching document list, and the find tab builds its
''' embedded search form the first time it is selected.
''' </summary>
Public Class frmyw_xsht_admin
    ''' <summary>
    ''' Ywlx is the key passed to every Mdl_state and menu call here, and it prefixes the permission
    ''' name checked in the constructor.
    ''' </summary>
    Dim Ywlx As String = "销售合同"
    ''' <summary>
    ''' Shows a message and returns False on any exception, which callers ignore; labels already set
    ''' before the failure keep their new values.
    ''' </summary>
    Private Function disp_state() As Boolean
        Try
            llbwwcdj.Text = MyState.Mdl_state.Get_Djnum_NO_WC(Ywlx).ToString
            llbdshdj.Text = MyState.Mdl_state.Get_Djnum_DSH(Ywlx).ToString
            Dim t1 As Date = Now, t2 As Date = Now
            ' Builds today's window from 00:00:00 to 23:59:59 through implicit String-to-Date
            ' conversion, so the OC_format_Date text must parse back as a date.
            t1 = Now.ToString(OC_format_Date) & " 00:00:00"
            t2 = Now.ToString(OC_format_Date) & " 23:59:59"
            llb1new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, t1, t2).ToString
            llb1sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, t1, t2).ToString
            llb1wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, t1, t2).ToString
            ' The "last 3 days" are today plus the two before; t2 stays at today's end. If today
            ' is the 10th, the window is the 8th 00:00:00 to the 10th 23:59:59.
            t1 = Now.AddDays(-2).ToString(OC_format_Date) & " 00:00:00"
            llb3new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, t1, t2).ToString
            llb3sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, t1, t2).ToString
            llb3wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, t1, t2).ToString
            ' The 7-day window is today plus the six days before, still ending at t2 from today:
            ' on the 10th it runs from the 4th 00:00:00 to the 10th 23:59:59.
            t1 = Now.AddDays(-6).ToString(OC_format_Date) & " 00:00:00"
            llb7new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, t1, t2).ToString
            llb7sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, t1, t2).ToString
            llb7wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, t1, t2).ToString
            ' The grid is refreshed last, so it is skipped whenever any count query above throws.
            MyState.Mdl_state.dgvupyw_load(dgvupyw, Ywlx)
            Return True
        Catch ex As Exception
            MessageBox.Show("显示状态失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    Public Sub New()

        Me.InitializeComponent()
        ' When the check fails, Close is called before the form is ever shown and the rest of the
        ' constructor is skipped.
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(Ywlx & "_查看单据", True, "") Then
            Me.Close()
            Exit Sub
        Else

        End If
    End Sub

    ''' <summary>
    ''' The button and a double-click on the grid share this handler.
    ''' </summary>
    Private Sub btnupywlookdj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnupywlookdj.Click, dgvupyw.DoubleClick
        MyState.Mdl_state.Look_Dj(dgvupyw)
    End Sub

    Private Sub btnrec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnrec.Click
        ' Counts are refreshed only when Rec_sendmessage reports success.
        If MyState.Mdl_state.Rec_sendmessage(dgvupyw) Then
            disp_state()
        End If
    End Sub

    Private Sub frmyw_scrwd_Find_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode
            Case Keys.F2
                ' F2 follows the same visibility and enabled state as the reload button.
                If btnreload.Visible And btnreload.Enabled Then
                    btnreload_Click(Me, Nothing)
                End If
        End Select
    End Sub

    Private Sub btnreload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnreload.Click
        disp_state()
    End Sub
    Private Sub Add_Frm_To_Set(ByRef Tb As TabPage, ByRef f As Form)
        f.WindowState = FormWindowState.Normal
        f.ControlBox = False
        f.FormBorderStyle = FormBorderStyle.None
        f.Dock = System.Windows.Forms.DockStyle.Fill
        ' WinForms refuses to add a top-level form to a control collection, so TopLevel must be
        ' False before the Add below.
        f.TopLevel = False


        Tb.Controls.Add(f)
        f.Show()
    End Sub
    Private Sub TabControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Click

        ' The close tab acts as a button that closes the whole form.
        If TabControl1.SelectedTab.Name = TabPage_close.Name Then Me.Close()

    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        LBmain.Text = TabControl1.SelectedTab.Text
        ' A tab page is filled only while it is empty, so each page builds its form on the first
        ' visit and keeps it afterwards.
        If TabControl1.SelectedTab.Controls.Count = 0 Then
            Select Case TabControl1.SelectedTab.Name
                Case TabPage_find.Name
                    Dim f As New frmyw_xsht_find
                    ' Nothing is embedded if the new find form is already disposed.
                    If f Is Nothing OrElse f.IsDisposed Then
                        Exit Sub
                    End If
                    f.Panmain.Visible = False
                    Add_Frm_To_Set(TabControl1.SelectedTab, f)
                    f.Find_SP_Window_FLag_SetAndRet = False

            End Select
        End If
    End Sub



    Private Sub llbdshdj_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llb3new.LinkClicked, _
                                                                              llb3sh.LinkClicked, llb3wc.LinkClicked, llb7new.LinkClicked, llb7sh.LinkClicked, llb1new.LinkClicked, _
                                                                              llb1sh.LinkClicked, llb1wc.LinkClicked, llbdshdj.LinkClicked, llbwwcdj.LinkClicked, llb7wc.LinkClicked

        ' One handler serves all eleven count labels; the clicked label's Name tells
        ' Disp_djnum_window which count to list.
        MyState.Mdl_state.Disp_djnum_window(Ywlx, CType(sender, LinkLabel).Name)
    End Sub



    Private Sub btnsendmessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsendmessage.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_推送消息(Ywlx)
    End Sub



    Private Sub frmyw_scrwd_admin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        disp_state()
    End Sub

    Private Sub btnaddnew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaddnew.Click
        ' Opens the entry screen for a new document through the main menu module.
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_销售合同()
    End Sub

    Private Sub btndisprechistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndisprechistory.Click
        MyState.Mdl_state.dgvhistory_load(Ywlx)
    End Sub
End Class
