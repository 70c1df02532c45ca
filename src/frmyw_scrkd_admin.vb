' Shows a dashboard of counts for the document type held in Ywlx ("生产入库单") and opens related
' windows. The constructor first checks a view permission for that type. On load and on refresh,
' disp_state fills link labels with counts from Mdl_state and loads the dgvupyw grid. The labels,
' grid buttons, tabs and menu buttons hand the same Ywlx to shared module routines. A find form is
' embedded into its tab the first time that tab is selected.
Imports lanrinia.MyState.Mdl_state
Imports lanrinia.MainWindow_Menu.Mdl_MainWindow_Menu
Public Class frmyw_scrkd_admin
    ''' <summary>
    ''' Every count query, permission key and menu call below is built from this one value.
    ''' </summary>
    Dim Ywlx As String = "生产入库单"
    Public Sub New()
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(Ywlx & "_查看单据", True, "") Then '检查权限 
            ' If the permission check fails, the form closes and the rest of the constructor is
            ' skipped.
            Me.Close() : Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when every count and the grid load succeed. Any exception shows a message
    ''' and returns False, and labels filled before the failure keep their new values.
    ''' </summary>
    Private Function disp_state() As Boolean
        Try
            llbwwcdj.Text = MyState.Mdl_state.Get_Djnum_NO_WC(Ywlx)
            llbdshdj.Text = MyState.Mdl_state.Get_Djnum_DSH(Ywlx)


            Dim tmptime1, tmptime2 As Date
            ' These Now values are overwritten before use.
            tmptime1 = Now : tmptime2 = Now
            ' The window starts at midnight. The string only converts back to a Date if
            ' OC_format_Date parses under the current culture.
            tmptime1 = Now.ToString(OC_format_Date) & " 00:00:00"
            ' The end of today is kept as the upper bound for all three windows.
            tmptime2 = Now.ToString(OC_format_Date) & " 23:59:59"
            llb1new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, tmptime1, tmptime2)
            llb1sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, tmptime1, tmptime2)
            llb1wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, tmptime1, tmptime2)


            ' Going back two days from midnight covers three calendar days including today. For
            ' example, on the 10th the window runs from the 8th 00:00:00 to the 10th 23:59:59.
            tmptime1 = Now.AddDays(-2).ToString(OC_format_Date) & " 00:00:00"
            llb3new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, tmptime1, tmptime2)
            llb3sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, tmptime1, tmptime2)
            llb3wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, tmptime1, tmptime2)

            ' Going back six days gives seven days. On the 10th the window starts on the 4th.
            tmptime1 = Now.AddDays(-6).ToString(OC_format_Date) & " 00:00:00"
            llb7new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, tmptime1, tmptime2)
            llb7sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, tmptime1, tmptime2)
            llb7wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, tmptime1, tmptime2)


            ' Look_Dj and Rec_sendmessage read their rows from this grid.
            MyState.Mdl_state.dgvupyw_load(dgvupyw, Ywlx)
            Return True
        Catch ex As Exception
            MessageBox.Show("显示状态失败!" & vbNewLine & ex.Message)
            Return False
        End Try

    End Function

    Private Sub btnupywlookdj_Click(sender As Object, e As EventArgs) Handles btnupywlookdj.Click, dgvupyw.DoubleClick
        MyState.Mdl_state.Look_Dj(dgvupyw)
    End Sub

    Private Sub btnrec_Click(sender As Object, e As EventArgs) Handles btnrec.Click
        ' The counts are refreshed only when Rec_sendmessage reports success.
        If MyState.Mdl_state.Rec_sendmessage(dgvupyw) Then disp_state()
    End Sub

    Private Sub frmyw_scrwd_Find_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                ' F2 acts as a reload only while the reload button is both visible and enabled.
                If btnreload.Visible = True And btnreload.Enabled = True Then btnreload_Click(Me, Nothing)
        End Select
    End Sub

    Private Sub btnreload_Click(sender As Object, e As EventArgs) Handles btnreload.Click
        disp_state()
    End Sub

    Private Sub Add_Frm_To_Set(ByRef Tb As TabPage, ByRef f As Form)
        f.WindowState = FormWindowState.Normal
        f.ControlBox = False
        f.FormBorderStyle = FormBorderStyle.None
        f.Dock = DockStyle.Fill
        ' A form must stop being top-level before WinForms will accept it as a child control.
        f.TopLevel = False
        Tb.Controls.Add(f)
        f.Show()
    End Sub

    Private Sub TabControl1_Click(sender As Object, e As EventArgs) Handles TabControl1.Click
        If TabControl1.SelectedTab.Name = TabPage_close.Name Then
            Me.Close()
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        LBmain.Text = TabControl1.SelectedTab.Text
        ' Filling a tab only while it has no controls means the find form is created once and
        ' reused on later visits.
        If TabControl1.SelectedTab.Controls.Count = 0 Then
            '查询单据
            If TabControl1.SelectedTab.Name = TabPage_find.Name Then
                Dim tmpfind As frmyw_scrkd_find = New frmyw_scrkd_find
                If tmpfind Is Nothing OrElse tmpfind.IsDisposed Then
                    Exit Sub
                End If
                tmpfind.Panmain.Visible = False
                Add_Frm_To_Set(TabControl1.SelectedTab, tmpfind)
                tmpfind.Find_SP_Window_FLag_SetAndRet = False
            End If
        End If
    End Sub

    Private Sub llbdshdj_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llb7new.LinkClicked, llb3new.LinkClicked, llb1new.LinkClicked, llbdshdj.LinkClicked, llbwwcdj.LinkClicked, llb7sh.LinkClicked, llb3sh.LinkClicked, llb1sh.LinkClicked, llb7wc.LinkClicked, llb3wc.LinkClicked, llb1wc.LinkClicked
        ' This one handler serves all eleven count labels. The sender's Name tells
        ' Disp_djnum_window which count was clicked.
        Disp_djnum_window(Ywlx, DirectCast(sender, LinkLabel).Name)
    End Sub

    Private Sub frmyw_scrwd_admin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        disp_state()
    End Sub

    Private Sub btnsendmessage_Click(sender As Object, e As EventArgs) Handles btnsendmessage.Click
        Menu_推送消息(Ywlx)
    End Sub

    Private Sub btnaddnew_Click(sender As Object, e As EventArgs) Handles btnaddnew.Click
        Menu_生产入库()
    End Sub

    Private Sub btnaddth_Click(sender As Object, e As EventArgs) Handles btnaddth.Click
        Menu_生产入库退货()
    End Sub

    Private Sub btndisprechistory_Click(sender As Object, e As EventArgs) Handles btndisprechistory.Click
        dgvhistory_load(Ywlx)
    End Sub
End Class
