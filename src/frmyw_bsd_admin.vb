''' <summary>
''' Shows a dashboard of document counts for the business type held in Ywlx, and passes its buttons,
''' links and grid to the shared MyState and MainWindow_Menu modules. disp_state fills every count
''' label and the dgvupyw grid. It runs on Load, on the reload button or F2, and after a successful
''' Rec_sendmessage. The constructor's permission check decides whether the form stays open. The
''' search tab hosts a frmyw_bsd_find form that is built the first time the tab is selected.
''' </summary>
Public Class frmyw_bsd_admin
    Dim Ywlx As String = "报损单"

    Sub New()
        InitializeComponent()
        ' If the view permission check fails, the form is closed and the constructor returns at
        ' once.
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(Me.Ywlx & "_查看单据", True, "") = False Then
            Me.Close()
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' Returns False after showing the error if any call throws; labels filled before the failure
    ''' keep their new values. No caller uses the result.
    ''' </summary>
    Private Function disp_state() As Boolean
        Try
            llbwwcdj.Text = MyState.Mdl_state.Get_Djnum_NO_WC(Ywlx).ToString
            llbdshdj.Text = MyState.Mdl_state.Get_Djnum_DSH(Ywlx).ToString

            Dim Time_Start As Date = Now
            Dim Time_End As Date = Now

            ' The concatenated string is converted implicitly to Date, so OC_format_Date must
            ' yield text that this conversion can parse. Together these two lines bound today from
            ' 00:00:00 to 23:59:59.
            Time_Start = Now.ToString(Mdl_全局变量.OC_format_Date) & " 00:00:00"
            Time_End = Now.ToString(Mdl_全局变量.OC_format_Date) & " 23:59:59"
            llb1new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, Time_Start, Time_End).ToString
            llb1sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, Time_Start, Time_End).ToString
            llb1wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, Time_Start, Time_End).ToString

            ' Time_End is still today's 23:59:59, so the window spans three days; e.g. on the 10th
            ' it runs from the 8th 00:00:00 to the 10th 23:59:59.
            Time_Start = Now.AddDays(-2).ToString(Mdl_全局变量.OC_format_Date) & " 00:00:00" '包括今天共3日
            llb3new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, Time_Start, Time_End).ToString
            llb3sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, Time_Start, Time_End).ToString
            llb3wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, Time_Start, Time_End).ToString


            ' As in the three-day window, Time_End is still today's end; on the 10th this window
            ' runs from the 4th 00:00:00 to the 10th 23:59:59.
            Time_Start = Now.AddDays(-6).ToString(Mdl_全局变量.OC_format_Date) & " 00:00:00" '包括今天共7日
            llb7new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, Time_Start, Time_End).ToString
            llb7sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, Time_Start, Time_End).ToString
            llb7wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, Time_Start, Time_End).ToString

            MyState.Mdl_state.dgvupyw_load(Me.dgvupyw, Ywlx)
            Return True
        Catch ex As Exception
            MessageBox.Show("显示状态失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    Private Sub btnupywlookdj_Click(sender As Object, e As EventArgs) Handles btnupywlookdj.Click, dgvupyw.DoubleClick
        MyState.Mdl_state.Look_Dj(Me.dgvupyw)
    End Sub

    Private Sub btnrec_Click(sender As Object, e As EventArgs) Handles btnrec.Click
        ' The counts are refreshed only when the shared module reports success.
        If MyState.Mdl_state.Rec_sendmessage(Me.dgvupyw) Then
            disp_state()
        End If
    End Sub

    Private Sub frmyw_scrwd_Find_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Keys = e.KeyCode
        Select Case KeyCode
            Case Keys.F2
                ' F2 works only when the reload button could be clicked, so hiding or disabling
                ' the button also turns off the shortcut.
                If btnreload.Visible And btnreload.Enabled Then
                    btnreload_Click(Me, Nothing)
                End If
        End Select
    End Sub

    Private Sub btnreload_Click(sender As Object, e As EventArgs) Handles btnreload.Click
        disp_state()

    End Sub
    Private Sub Add_Frm_To_Set(ByRef Tb As TabPage, ByRef f As Form)
        f.WindowState = FormWindowState.Normal
        f.ControlBox = False
        f.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        f.Dock = Windows.Forms.DockStyle.Fill
        ' TopLevel must be False before the form is added to the tab's controls, because WinForms
        ' rejects a top-level control as a child.
        f.TopLevel = False
        Tb.Controls.Add(f)
        f.Show()
    End Sub


    Private Sub TabControl1_Click(sender As Object, e As EventArgs) Handles TabControl1.Click
        ' The close tab acts as a close button: clicking it while it is selected closes the whole
        ' form.
        If TabControl1.SelectedTab.Name = TabPage_close.Name Then
            Me.Close()
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        LBmain.Text = TabControl1.SelectedTab.Text
        ' An empty tab has not been filled yet, so the find form is created only on the first
        ' visit, and later visits reuse it.
        If TabControl1.SelectedTab.Controls.Count = 0 Then
            Select Case TabControl1.SelectedTab.Name
                Case TabPage_find.Name
                    Dim f As New frmyw_bsd_find
                    If f Is Nothing OrElse f.IsDisposed Then
                        Return
                    End If
                    f.Panmain.Visible = False

                    Add_Frm_To_Set(TabControl1.SelectedTab, f)
                    f.Find_SP_Window_FLag_SetAndRet = False
            End Select

        End If
    End Sub

    Private Sub llbdshdj_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llb1new.LinkClicked, llb1sh.LinkClicked, llb1wc.LinkClicked, llb3new.LinkClicked, llb3sh.LinkClicked, llb3wc.LinkClicked, llb7new.LinkClicked, llb7sh.LinkClicked, llb7wc.LinkClicked, llbdshdj.LinkClicked, llbwwcdj.LinkClicked
        ' All eleven count labels share this handler, so sender must be a LinkLabel. The clicked
        ' label's Name tells the shared module which count's documents to list.
        Dim Obj As LinkLabel = sender
        MyState.Mdl_state.Disp_djnum_window(Ywlx, Obj.Name)
    End Sub

    Private Sub btnsendmessage_Click(sender As Object, e As EventArgs) Handles btnsendmessage.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_推送消息(Ywlx)
    End Sub

    Private Sub frmyw_scrwd_admin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        disp_state()
    End Sub

    Private Sub btnaddnew_Click(sender As Object, e As EventArgs) Handles btnaddnew.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_库存报损()
    End Sub

    Private Sub btndisprechistory_Click(sender As Object, e As EventArgs) Handles btndisprechistory.Click
        MyState.Mdl_state.dgvhistory_load(Ywlx)
    End Sub
End Class
