''' <summary>
''' A dashboard form for the document type named in Ywlx. The constructor checks the view permission
''' and closes the form when the check fails. disp_state fills the link labels with document counts
''' for today, the last 3 days and the last 7 days, and loads the dgvupyw grid. disp_state runs on
''' Load, on the reload button, on F2, and after Rec_sendmessage succeeds. Each count label passes
''' its own Name to Disp_djnum_window. The find tab embeds a frmyw_cgrkd_Find form the first time
''' that tab is selected.
''' </summary>
Public Class frmyw_cgrkd_admin
    ''' <summary>
    ''' Every state query and menu call receives this value, and the permission key adds "_查看单据" to
    ''' it.
    ''' </summary>
    Dim Ywlx As String = "采购入库单"
    Public Sub New()
        InitializeComponent()
        ' On failure the form closes inside its own constructor, and Exit Sub skips the rest of
        ' the setup.
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(Ywlx & "_查看单据", True, "") = False Then
            Me.Close()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' When any query throws, the error is shown and the function returns False. No caller here
    ''' reads the return value.
    ''' </summary>
    Private Function disp_state() As Boolean
        Try
            '各个状态的点击数
            llbwwcdj.Text = MyState.Mdl_state.Get_Djnum_NO_WC(Ywlx).ToString()
            llbdshdj.Text = MyState.Mdl_state.Get_Djnum_DSH(Ywlx).ToString()
            Dim d As Date = Now()
            Dim d1 As Date = Now()
            ' A string is assigned to a Date here, so it is converted implicitly. OC_format_Date
            ' must therefore produce text that the current culture can parse back into a date.
            d = Now().ToString(Mdl_全局变量.OC_format_Date) & " 00:00:00" '今日
            d1 = Now().ToString(Mdl_全局变量.OC_format_Date) & " 23:59:59" '今日
            llb1new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, d, d1).ToString()
            llb1sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, d, d1).ToString()
            llb1wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, d, d1).ToString()
            ' AddDays(-2) makes "last 3 days" include today. For example, on the 10th the range
            ' runs from the 8th at 00:00:00 to the end of the 10th. The end time d1 is still
            ' today's 23:59:59.
            d = Now().AddDays(-2).ToString(Mdl_全局变量.OC_format_Date) & " 00:00:00" '最近3天
            llb3new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, d, d1).ToString()
            llb3sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, d, d1).ToString()
            llb3wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, d, d1).ToString()
            ' On the 10th this range starts on the 4th at 00:00:00 and still ends at today's
            ' 23:59:59 in d1, which gives seven calendar days including today.
            d = Now().AddDays(-6).ToString(Mdl_全局变量.OC_format_Date) & " 00:00:00" '最近7天
            llb7new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, d, d1).ToString()
            llb7sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, d, d1).ToString()
            llb7wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, d, d1).ToString()
            '上级业务待处理:
            MyState.Mdl_state.dgvupyw_load(dgvupyw, Ywlx)
            Return True
        Catch ex As Exception
            MessageBox.Show("显示状态失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The button and a double-click on the grid both open the selected row through Look_Dj.
    ''' </summary>
    Private Sub btnupywlookdj_Click(sender As Object, e As EventArgs) Handles btnupywlookdj.Click, dgvupyw.DoubleClick
        MyState.Mdl_state.Look_Dj(dgvupyw)
    End Sub

    Private Sub btnrec_Click(sender As Object, e As EventArgs) Handles btnrec.Click
        Dim ret As Boolean
        ' The counts and the grid are redrawn only when Rec_sendmessage reports success.
        ret = MyState.Mdl_state.Rec_sendmessage(dgvupyw)
        If ret = True Then
            '重新显示上级业务待处理:
            Me.disp_state()
        End If
    End Sub

    Private Sub frmyw_scrwd_Find_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                ' F2 mirrors the reload button, so hiding or disabling that button also turns off
                ' the shortcut.
                If btnreload.Visible = True And btnreload.Enabled = True Then
                    btnreload_Click(Me, Nothing)
                End If
        End Select
    End Sub

    Private Sub btnreload_Click(sender As Object, e As EventArgs) Handles btnreload.Click
        Me.disp_state()
    End Sub

    ''' <summary>
    ''' 嵌入TAB
    ''' </summary>
    ''' <param name="Tb"></param>
    ''' <param name="f"></param>
    Private Sub Add_Frm_To_Set(ByRef Tb As TabPage, ByRef f As Form)
        f.WindowState = System.Windows.Forms.FormWindowState.Normal
        f.ControlBox = False
        f.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        f.Dock = System.Windows.Forms.DockStyle.Fill
        ' TopLevel must be False before the form is added to the tab page, because WinForms
        ' refuses to add a top-level control as a child.
        f.TopLevel = False
        Tb.Controls.Add(f)
        f.Show()
    End Sub
    Private Sub TabControl1_Click(sender As Object, e As EventArgs) Handles TabControl1.Click
        ' Selecting the close tab closes this whole form rather than switching pages.
        If TabControl1.SelectedTab.Name = TabPage_close.Name Then
            Me.Close()
        End If
    End Sub
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        Me.LBmain.Text = TabControl1.SelectedTab.Text
        ' An empty tab has not been filled yet, so each tab's form is created only once. Later
        ' selections reuse it.
        If TabControl1.SelectedTab.Controls.Count = 0 Then
            Select Case TabControl1.SelectedTab.Name
                Case TabPage_find.Name
                    Dim f As New frmyw_cgrkd_Find
                    If f Is Nothing OrElse f.IsDisposed Then
                        Exit Sub
                    Else
                        ' Panmain is hidden, and the flag is set after embedding, on this embedded
                        ' instance only.
                        f.Panmain.Visible = False
                        Me.Add_Frm_To_Set(TabControl1.SelectedTab, f)
                        f.Find_SP_Window_FLag_SetAndRet = False
                    End If
            End Select
        End If
    End Sub

    Private Sub llbdshdj_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llbdshdj.LinkClicked, llbwwcdj.LinkClicked, llb1new.LinkClicked, llb1sh.LinkClicked, llb1wc.LinkClicked, llb3new.LinkClicked, llb3sh.LinkClicked, llb3wc.LinkClicked, llb7new.LinkClicked, llb7sh.LinkClicked, llb7wc.LinkClicked
        ' The clicked label's Name tells Disp_djnum_window which count to open, so renaming a
        ' label changes what is requested.
        MyState.Mdl_state.Disp_djnum_window(Ywlx, CType(sender, LinkLabel).Name)
    End Sub

    Private Sub btnsendmessage_Click(sender As Object, e As EventArgs) Handles btnsendmessage.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_推送消息(Me.Ywlx)
    End Sub

    Private Sub frmyw_scrwd_admin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.disp_state()
    End Sub

    Private Sub btnaddnew_Click(sender As Object, e As EventArgs) Handles btnaddnew.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购入库()
    End Sub

    Private Sub btnaddth_Click(sender As Object, e As EventArgs) Handles btnaddth.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购退货()
    End Sub

    Private Sub btndisprechistory_Click(sender As Object, e As EventArgs) Handles btndisprechistory.Click
        MyState.Mdl_state.dgvhistory_load(Me.Ywlx)
    End Sub
End Class
