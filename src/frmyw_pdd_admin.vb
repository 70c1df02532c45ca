''' <summary>
''' Shows a dashboard for stocktake documents, keyed by the business type held in Ywlx. The
''' constructor checks the user's view permission before the form can be used. On Load and on reload
''' (button or F2), disp_state fills the link labels with document counts for today, the last three
''' days and the last seven days, then fills the grid dgvupyw. Each link label, the grid and the
''' buttons hand Ywlx or the grid to the shared MyState and menu modules. Tab pages get their
''' embedded form only the first time they are selected.
''' </summary>
Public Class frmyw_pdd_admin

    ''' <summary>
    ''' Business-type key shared by every call below; it is also the prefix of the permission name
    ''' checked in the constructor.
    ''' </summary>
    Private Ywlx As String = "盘点单"

    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()

        ' When the permission check returns False the form is closed at once, and Exit Sub skips
        ' anything that would otherwise follow in the constructor.
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(Ywlx & "_查看单据", True, "") = False Then
            Me.Close()
            Exit Sub
        End If

    End Sub


    '显示 订单 状态
    Private Function disp_state() As Boolean
        ' Any exception in the count queries or the grid load shows one message and returns False;
        ' labels filled before the failure keep their new values.
        Try
            llbwwcdj.Text = MyState.Mdl_state.Get_Djnum_NO_WC(Ywlx).ToString
            llbdshdj.Text = MyState.Mdl_state.Get_Djnum_DSH(Ywlx).ToString

            ' Both starting values are replaced before use; only the text-built day bounds reach
            ' the queries.
            Dim q_d1 As Date = Now
            Dim q_d2 As Date = Now

            ' Today's window runs from 00:00:00 to 23:59:59, built as text and converted to Date,
            ' so OC_format_Date must give a date part that converts back to a Date.
            q_d1 = Now.ToString(OC_format_Date) & " 00:00:00"
            q_d2 = Now.ToString(OC_format_Date) & " 23:59:59"
            llb1new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, q_d1, q_d2).ToString
            llb1sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, q_d1, q_d2).ToString
            llb1wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, q_d1, q_d2).ToString

            ' Back two days plus today makes three. For example, on the 10th the window is the 8th
            ' 00:00:00 to the 10th 23:59:59; q_d2 keeps today's end.
            q_d1 = Now.AddDays(-2).ToString(OC_format_Date) & " 00:00:00"
            llb3new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, q_d1, q_d2).ToString
            llb3sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, q_d1, q_d2).ToString
            llb3wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, q_d1, q_d2).ToString

            ' Back six days plus today makes seven. For example, on the 10th the window is the 4th
            ' 00:00:00 to the 10th 23:59:59.
            q_d1 = Now.AddDays(-6).ToString(OC_format_Date) & " 00:00:00"
            llb7new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, q_d1, q_d2).ToString
            llb7sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, q_d1, q_d2).ToString
            llb7wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, q_d1, q_d2).ToString

            ' The grid is filled last, so a failure in any count leaves it as it was.
            MyState.Mdl_state.dgvupyw_load(dgvupyw, Ywlx)
            Return True
        Catch ex As Exception
            MessageBox.Show("显示状态失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    Private Sub btnupywlookdj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnupywlookdj.Click, dgvupyw.DoubleClick
        ' The button and a double-click on the grid share this handler, and Look_Dj is given the
        ' grid itself.
        MyState.Mdl_state.Look_Dj(dgvupyw)
        Exit Sub
    End Sub

    Private Sub btnrec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnrec.Click
        ' The dashboard is refreshed only when Rec_sendmessage reports True.
        Dim ret As Boolean = MyState.Mdl_state.Rec_sendmessage(dgvupyw)
        If ret = True Then
            disp_state()
        End If
    End Sub

    Private Sub frmyw_scrwd_Find_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                ' F2 acts as the reload button only while that button is visible and enabled; e is
                ' passed as Nothing because the reload handler does not read it.
                If btnreload.Visible = True And btnreload.Enabled = True Then
                    btnreload_Click(Me, Nothing)
                End If
        End Select
    End Sub

    Private Sub btnreload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnreload.Click
        disp_state()
    End Sub

    ''' <summary>
    ''' Turns a form into a borderless child control that fills the page; TopLevel must be False
    ''' before the form can be added to the page's Controls.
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

    Private Sub TabControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        ' The tab named TabPage_close works as a close button: clicking while it is selected
        ' closes this form.
        If Me.TabControl1.SelectedTab.Name = TabPage_close.Name Then
            Me.Close()
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        LBmain.Text = TabControl1.SelectedTab.Text
        ' A page that already holds controls got its form on an earlier visit, so each page's form
        ' is created once.
        If TabControl1.SelectedTab.Controls.Count > 0 Then
            Exit Sub
        End If

        Select Case TabControl1.SelectedTab.Name
            Case Me.TabPage_find.Name
                Dim Ctrlobj As New frmyw_pdd_find
                If Ctrlobj Is Nothing OrElse Ctrlobj.IsDisposed = True Then Exit Sub

                ' Panmain is hidden before the form is embedded.
                Ctrlobj.Panmain.Visible = False

                Add_Frm_To_Set(TabControl1.SelectedTab, Ctrlobj)

                '屏蔽自带的窗体
                Ctrlobj.Find_SP_Window_FLag_SetAndRet = False
            Case Else
        End Select

    End Sub

    Private Sub llbdshdj_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbdshdj.LinkClicked, llbwwcdj.LinkClicked, llb1sh.LinkClicked, llb3sh.LinkClicked, llb7sh.LinkClicked, llb1new.LinkClicked, llb3new.LinkClicked, llb7new.LinkClicked, llb1wc.LinkClicked, llb3wc.LinkClicked, llb7wc.LinkClicked
        ' One handler serves all eleven count labels; the clicked label's Name tells
        ' Disp_djnum_window which count to list.
        MyState.Mdl_state.Disp_djnum_window(Ywlx, CType(sender, LinkLabel).Name)
    End Sub

    Private Sub frmyw_scrwd_admin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        disp_state()
    End Sub

    Private Sub btnsendmessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsendmessage.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_推送消息(Ywlx)
    End Sub

    Private Sub btnaddnew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaddnew.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_库存盘点()
    End Sub

    Private Sub btndisprechistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndisprechistory.Click
        ' Loads the history view for this business type.
        MyState.Mdl_state.dgvhistory_load(Ywlx)
    End Sub
End Class
