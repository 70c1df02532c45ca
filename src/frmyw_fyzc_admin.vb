''' <summary>
''' An admin dashboard form for the business type held in Ywlx. disp_state fills link labels with
''' counts from MyState.Mdl_state: open documents, documents awaiting review, and new, reviewed and
''' completed documents for today, the last three days and the last seven days. It also loads the
''' dgvupyw grid. It runs on Load, on the reload button or F2, and after a successful receive. Tab
''' pages get their content on first selection, and the close tab shuts the form. Buttons and labels
''' pass the same Ywlx on to MyState and MainWindow_Menu.
''' </summary>
Public Class frmyw_fyzc_admin
    ''' <summary>
    ''' Every state query, menu call and the permission key Ywlx &amp; "_查看单据" depend on this value.
    ''' </summary>
    Private Ywlx As String = "费用支出"

#Region ""
    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(Ywlx & "_查看单据", True, "") Then
            ' When the view permission check fails, the form closes from inside its constructor.
            Me.Close()
        Else

        End If

    End Sub

#End Region

#Region ""
    ''' <summary>
    ''' Returns False after a message if any query throws; labels set before the failure keep their
    ''' new text.
    ''' </summary>
    Private Function disp_state() As Boolean
        Try

            Me.llbwwcdj.Text = MyState.Mdl_state.Get_Djnum_NO_WC(Ywlx) '待完成单据数
            Me.llbdshdj.Text = MyState.Mdl_state.Get_Djnum_DSH(Ywlx)
            '今天、昨天
            Dim dtime_stat, dtime_end As Date

            dtime_stat = Now
            dtime_end = Now
            ' Both bounds are built as text and converted to Date, so the window runs from
            ' 00:00:00 to 23:59:59 of today.
            dtime_stat = Now.ToString(OC_format_Date) & " 00:00:00"
            dtime_end = Now.ToString(OC_format_Date) & " 23:59:59"

            Me.llb1new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, dtime_stat, dtime_end)
            Me.llb1sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, dtime_stat, dtime_end)
            Me.llb1wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, dtime_stat, dtime_end)
            '三天
            dtime_stat = Now.AddDays(-2).ToString(OC_format_Date) & " 00:00:00"

            Me.llb3new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, dtime_stat, dtime_end)
            Me.llb3sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, dtime_stat, dtime_end)
            Me.llb3wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, dtime_stat, dtime_end)

            '七天
            dtime_stat = Now.AddDays(-6).ToString(OC_format_Date) & " 00:00:00"

            Me.llb7new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, dtime_stat, dtime_end)
            Me.llb7sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, dtime_stat, dtime_end)
            Me.llb7wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, dtime_stat, dtime_end)


            MyState.Mdl_state.dgvupyw_load(Me.dgvupyw, Ywlx)
            Return True
        Catch ex As Exception
            MessageBox.Show("显示状态失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Double-clicking the grid and clicking the button open the selected document the same way.
    ''' </summary>
    Private Sub btnupywlookdj_Click(sender As Object, e As EventArgs) Handles dgvupyw.DoubleClick, btnupywlookdj.Click
        MyState.Mdl_state.Look_Dj(Me.dgvupyw)
    End Sub

    Private Sub btnrec_Click(sender As Object, e As EventArgs) Handles btnrec.Click
        ' The counts are refreshed only when Rec_sendmessage reports success.
        If MyState.Mdl_state.Rec_sendmessage(Me.dgvupyw) Then
            disp_state()
        End If
    End Sub

    Private Sub frmyw_scrwd_Find_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2 '刷新
                ' F2 refreshes only if the reload button is both visible and enabled, matching
                ' what a click would allow.
                If btnreload.Visible And btnreload.Enabled = True Then btnreload_Click(Me, Nothing)
            Case Else

        End Select
    End Sub

    Private Sub btnreload_Click(sender As Object, e As EventArgs) Handles btnreload.Click
        disp_state()
    End Sub

    Private Sub Add_Frm_To_Set(ByRef Tb As TabPage, ByRef f As Form)

        f.WindowState = FormWindowState.Normal '正常模式
        f.ControlBox = False
        f.FormBorderStyle = Windows.Forms.FormBorderStyle.None '无边框
        f.Dock = DockStyle.Fill
        ' A form must stop being top-level before it can be added to a control collection;
        ' WinForms rejects a top-level child.
        f.TopLevel = False '在选择夹里需要加上这句话

        Tb.Controls.Add(f) '将窗体添加到选项卡控件中  
        f.Show() '显示窗体
    End Sub
    Private Sub TabControl1_Click(sender As Object, e As EventArgs) Handles TabControl1.Click
        ' TabPage_close acts as a close button: clicking while it is selected closes this form.
        If TabControl1.SelectedTab.Name = Me.TabPage_close.Name Then
            Me.Close()
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        Me.LBmain.Text = TabControl1.SelectedTab.Text
        ' An empty tab has not been filled yet, so each embedded form is created once and reused
        ' on later selections.
        If TabControl1.SelectedTab.Controls.Count = 0 Then
            Select Case TabControl1.SelectedTab.Name
                Case Me.TabPage_find.Name '查询、编辑业务
                    Dim s As frmyw_fyzc_find = New frmyw_fyzc_find
                    If s Is Nothing OrElse s.IsDisposed Then
                        Exit Sub
                    Else
                    End If
                    ' The find form's Panmain is hidden before embedding.
                    s.Panmain.Visible = False
                    Add_Frm_To_Set(Me.TabControl1.SelectedTab, s)


                Case Else
            End Select
        End If
    End Sub

#Region "llb事件"
    Private Sub llbdshdj_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llbdshdj.LinkClicked, llbwwcdj.LinkClicked, llb7wc.LinkClicked, llb7sh.LinkClicked, llb7new.LinkClicked, llb3wc.LinkClicked, llb3sh.LinkClicked, llb3new.LinkClicked, llb1wc.LinkClicked, llb1sh.LinkClicked, llb1new.LinkClicked
        ' The clicked label's Name tells Disp_djnum_window which count and time window to list.
        MyState.Mdl_state.Disp_djnum_window(Ywlx, CType(sender, LinkLabel).Name)
    End Sub

#End Region

    Private Sub frmyw_scrwd_admin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        disp_state()
    End Sub

    Private Sub btnsendmessage_Click(sender As Object, e As EventArgs) Handles btnsendmessage.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_推送消息(Ywlx)
    End Sub

    Private Sub btnaddnew_Click(sender As Object, e As EventArgs) Handles btnaddnew.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_费用支出()
    End Sub

    Private Sub btndisprechistory_Click(sender As Object, e As EventArgs) Handles btndisprechistory.Click
        MyState.Mdl_state.dgvhistory_load(Ywlx)
    End Sub
End Class
