''' <summary>
''' A dashboard form for the business type held in Ywlx. The constructor checks a view permission
''' for that type and closes the form if it is refused. Otherwise, Load and the refresh actions call
''' disp_state, which fills the count links and the pending-document grid. The grid is what the
''' open-document and receive actions work on. The find tab gets its embedded search form the first
''' time it is selected, and selecting the close tab closes this form.
''' </summary>
Public Class frmyw_cgys_admin
    ''' <summary>
    ''' Every count, grid, message and history call receives this value, and it prefixes the
    ''' permission name checked in the constructor. Changing it changes both the records shown and
    ''' the permission required.
    ''' </summary>
    Dim Ywlx As String = "采购验收"
    Public Sub New()
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(Ywlx & "_查看单据", True, "") = False Then
            ' When the permission check returns False, the form is closed inside its constructor,
            ' before it has ever been shown.
            Me.Close()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when every count and the grid load without an exception. On failure,
    ''' labels filled before the exception keep their new values and the later ones keep their old
    ''' values.
    ''' </summary>
    Private Function disp_state() As Boolean
        Try
            Me.llbwwcdj.Text = MyState.Mdl_state.Get_Djnum_NO_WC(Ywlx).ToString
            Me.llbdshdj.Text = MyState.Mdl_state.Get_Djnum_DSH(Ywlx).ToString
            Dim D1 As Date = Now, D2 As Date = Now
            ' The day runs from midnight to the last tick before the next midnight.
            ' D2 stays at the end of today for all three windows.
            D1 = Now.Date
            D2 = Now.Date.AddDays(1).AddTicks(-1)
            Me.llb1new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, D1, D2).ToString
            Me.llb1sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, D1, D2).ToString
            Me.llb1wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, D1, D2).ToString
            ' Going back 2 days gives a 3-day window that includes today. For example, on the 10th
            ' it covers the 8th from midnight to the end of the 10th.
            D1 = Now.Date.AddDays(-2)
            Me.llb3new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, D1, D2).ToString
            Me.llb3sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, D1, D2).ToString
            Me.llb3wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, D1, D2).ToString
            ' Going back 6 days gives a 7-day window that includes today. On the 10th, it runs
            ' from midnight on the 4th to the end of the 10th.
            D1 = Now.Date.AddDays(-6)
            Me.llb7new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, D1, D2).ToString
            Me.llb7sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, D1, D2).ToString
            Me.llb7wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, D1, D2).ToString
            ' The grid filled here is the one that Look_Dj and Rec_sendmessage later read.
            MyState.Mdl_state.dgvupyw_load(Me.dgvupyw, Ywlx)
            Return True
        Catch ex As Exception
            MessageBox.Show("显示状态失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The button and a double-click on the grid do the same thing: both hand the grid to Look_Dj.
    ''' </summary>
    Private Sub btnupywlookdj_Click(sender As System.Object, e As System.EventArgs) Handles btnupywlookdj.Click, dgvupyw.DoubleClick
        MyState.Mdl_state.Look_Dj(Me.dgvupyw)
    End Sub

    Private Sub btnrec_Click(sender As System.Object, e As System.EventArgs) Handles btnrec.Click
        ' The counts and the grid are reloaded only when Rec_sendmessage reports success.
        If MyState.Mdl_state.Rec_sendmessage(Me.dgvupyw) = True Then Me.disp_state()
    End Sub

    Private Sub frmyw_scrwd_Find_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                ' F2 works only while the reload button could be clicked, so hiding or disabling
                ' that button also turns off the key.
                If btnreload.Visible = True And btnreload.Enabled = True Then btnreload_Click(Me, Nothing)
        End Select
    End Sub

    Private Sub btnreload_Click(sender As System.Object, e As System.EventArgs) Handles btnreload.Click
        Me.disp_state()
    End Sub

    ''' <summary>
    ''' TopLevel must be False before Controls.Add, because a top-level form cannot be added as a
    ''' child control.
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
        ' The close tab works as a button: clicking it while it is selected closes the whole form.
        If Me.TabControl1.SelectedTab.Name = Me.TabPage_close.Name Then
            Call Me.Close()
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Me.LBmain.Text = Me.TabControl1.SelectedTab.Text
        ' An empty tab has not been filled yet, so the find form is created only on the first
        ' visit and is reused after that.
        If Me.TabControl1.SelectedTab.Controls.Count = 0 Then
            Select Case Me.TabControl1.SelectedTab.Name
                Case Me.TabPage_find.Name
                    Dim Form_Find As New frmyw_cgys_find
                    ' If the new form is already disposed, nothing is added and the tab stays
                    ' empty. The next time the tab is selected, it tries again.
                    If Form_Find IsNot Nothing AndAlso Not Form_Find.IsDisposed Then
                    Else
                        Exit Sub
                    End If
                    Form_Find.Panmain.Visible = False
                    Call Me.Add_Frm_To_Set(Me.TabControl1.SelectedTab, Form_Find)
                    Form_Find.Find_SP_Window_FLag_SetAndRet = False
            End Select
        End If
    End Sub

    Private Sub llbdshdj_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbdshdj.LinkClicked, llbwwcdj.LinkClicked,
        llb1new.LinkClicked, llb1sh.LinkClicked, llb1wc.LinkClicked, llb3new.LinkClicked, llb3sh.LinkClicked, llb3wc.LinkClicked, llb7new.LinkClicked, llb7sh.LinkClicked, llb7wc.LinkClicked
        ' Each link passes its own control name, which is what tells Disp_djnum_window which count
        ' was clicked.
        Call MyState.Mdl_state.Disp_djnum_window(Ywlx, CType(sender, LinkLabel).Name)
    End Sub


    Private Sub btnsendmessage_Click(sender As System.Object, e As System.EventArgs) Handles btnsendmessage.Click
        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_推送消息(Ywlx)
    End Sub

    Private Sub frmyw_scrwd_admin_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Me.disp_state()
    End Sub

    Private Sub btnaddnew_Click(sender As System.Object, e As System.EventArgs) Handles btnaddnew.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购验收()
    End Sub

    Private Sub btndisprechistory_Click(sender As System.Object, e As System.EventArgs) Handles btndisprechistory.Click
        MyState.Mdl_state.dgvhistory_load(Ywlx)
    End Sub
End Class
