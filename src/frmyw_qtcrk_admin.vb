''' <summary>
''' Manages documents of one business type, "其它入库" or "其它出库", passed to the constructor. The
''' constructor checks a view permission, then retitles the form. On load, on reload and after a
''' successful receive, disp_state fills link labels with document counts and loads a grid. Clicking
''' a count opens a list for that label. The find tab hosts an embedded search form built on first
''' selection, and selecting the close tab closes this form.
''' </summary>
Public Class frmyw_qtcrk_admin
    ''' <summary>
    ''' Business type, used both as the permission prefix and as the key for every count, list and
    ''' menu call below.
    ''' </summary>
    Dim Ywlx As String = ""
    Public Sub New(ByVal _Ywlx As String)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Ywlx = _Ywlx
        ' The permission checked is Ywlx plus "_查看单据". If it returns False, Close is called and
        ' the title setup is skipped.
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(Ywlx & "_查看单据", True, "") = False Then Me.Close() : Exit Sub
        ' Any other Ywlx value keeps the designer's texts.
        Select Case Ywlx
            Case "其它入库"
                btnaddnew.Text = "&A 新增入库单"
                Me.Text = "其它入库单管理"
                LBmain.Text = "其它入库单管理"
            Case "其它出库"
                btnaddnew.Text = "&A 新增出库单"
                Me.Text = "其它出库单管理"
                LBmain.Text = "其它出库单管理"
        End Select

    End Sub
    Private Function disp_state() As Boolean
        Try
            llbwwcdj.Text = MyState.Mdl_state.Get_Djnum_NO_WC(Ywlx).ToString()
            llbdshdj.Text = MyState.Mdl_state.Get_Djnum_DSH(Ywlx).ToString()
            Dim rq1, rq2 As Date
            rq1 = Now
            rq2 = Now

            ' Each count window runs from 00:00:00 on its first day to 23:59:59 today. The strings
            ' convert to Date implicitly, so OC_format_Date must yield a date the current culture
            ' can parse.
            rq1 = Now.ToString(Mdl_全局变量.OC_format_Date) & " 00:00:00"
            ' rq2 is set only here and is reused as the end of the three-day and seven-day
            ' windows.
            rq2 = Now.ToString(Mdl_全局变量.OC_format_Date) & " 23:59:59"
            llb1new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, rq1, rq2).ToString()
            llb1sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, rq1, rq2).ToString()
            llb1wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, rq1, rq2).ToString()

            ' AddDays(-2) gives three calendar days including today, and rq2 keeps today's end.
            ' For example, on the 10th the window is the 8th 00:00:00 to the 10th 23:59:59.
            rq1 = Now.AddDays(-2).ToString(Mdl_全局变量.OC_format_Date) & " 00:00:00"
            llb3new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, rq1, rq2).ToString()
            llb3sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, rq1, rq2).ToString()
            llb3wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, rq1, rq2).ToString()

            ' AddDays(-6) makes seven calendar days including today.
            rq1 = Now.AddDays(-6).ToString(Mdl_全局变量.OC_format_Date) & " 00:00:00"
            llb7new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, rq1, rq2).ToString()
            llb7sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, rq1, rq2).ToString()
            llb7wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, rq1, rq2).ToString()


            ' The grid loads last, so an exception in any count call skips it, shows the message
            ' and returns False.
            MyState.Mdl_state.dgvupyw_load(dgvupyw, Ywlx)
            Return True
        Catch ex As Exception
            MessageBox.Show("显示状态失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    Private Sub btnupywlookdj_Click(sender As Object, e As EventArgs) Handles btnupywlookdj.Click, dgvupyw.DoubleClick
        MyState.Mdl_state.Look_Dj(dgvupyw)
    End Sub

    Private Sub btnrec_Click(sender As Object, e As EventArgs) Handles btnrec.Click
        ' The counts and grid refresh only when Rec_sendmessage returns True.
        If MyState.Mdl_state.Rec_sendmessage(dgvupyw) Then disp_state()
    End Sub

    Private Sub frmyw_scrwd_Find_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                ' F2 reloads only while the reload button is both visible and enabled.
                If btnreload.Visible And btnreload.Enabled = True Then Call btnreload_Click(Me, Nothing)
        End Select
    End Sub

    Private Sub btnreload_Click(sender As Object, e As EventArgs) Handles btnreload.Click
        disp_state()
    End Sub
    ''' <summary>
    ''' Turns a form into a borderless child that fills the tab page. TopLevel must be False before
    ''' it is added to Controls, because WinForms refuses to add a top-level form as a child
    ''' control.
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
        ' The close tab works like a button: clicking the tab strip while it is selected closes
        ' this form.
        If TabControl1.SelectedTab.Name = TabPage_close.Name Then Call Me.Close()
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        LBmain.Text = TabControl1.SelectedTab.Text
        ' An empty tab means its form has not been built yet, so each tab's form is created once
        ' and then kept.
        If TabControl1.SelectedTab.Controls.Count = 0 Then
            Select Case TabControl1.SelectedTab.Name
                Case TabPage_find.Name
                    Dim f As frmyw_qtcrk_find
                    f = New frmyw_qtcrk_find(Ywlx)
                    ' Skips a find form that is already disposed after construction.
                    If f Is Nothing OrElse f.IsDisposed = True Then Exit Sub
                    f.Panmain.Visible = False
                    Add_Frm_To_Set(TabControl1.SelectedTab, f)
                    f.Find_SP_Window_FLag_SetAndRet = False
            End Select
        End If
    End Sub
    Private Sub llbdshdj_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llbdshdj.LinkClicked, llb1wc.LinkClicked, llb1sh.LinkClicked, llb1new.LinkClicked, llb3wc.LinkClicked, llb3sh.LinkClicked, llb3new.LinkClicked, llb7wc.LinkClicked, llb7sh.LinkClicked, llb7new.LinkClicked, llbwwcdj.LinkClicked
        ' The sender's control name tells Disp_djnum_window which of the eleven counts to list.
        MyState.Mdl_state.Disp_djnum_window(Ywlx, DirectCast(sender, LinkLabel).Name)
    End Sub

    Private Sub frmyw_scrwd_admin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        disp_state()
    End Sub

    Private Sub btnsendmessage_Click(sender As Object, e As EventArgs) Handles btnsendmessage.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_推送消息(Ywlx)
    End Sub

    Private Sub btnaddnew_Click(sender As Object, e As EventArgs) Handles btnaddnew.Click
        ' Opens the new-document entry matching the business type. Other values do nothing.
        Select Case Ywlx
            Case "其它入库"
                MainWindow_Menu.Mdl_MainWindow_Menu.Menu_其它入库()
            Case "其它出库"
                MainWindow_Menu.Mdl_MainWindow_Menu.Menu_其它出库()
        End Select
    End Sub

    Private Sub btndisprechistory_Click(sender As Object, e As EventArgs) Handles btndisprechistory.Click
        MyState.Mdl_state.dgvhistory_load(Ywlx)
    End Sub
End Class
