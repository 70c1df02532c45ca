' Shows an administration dashboard for the business type held in Ywlx. The constructor checks the
' user's view permission first. On load, on F2 and on reload, disp_state asks Mdl_state for
' document counts and writes them into link labels: unfinished, awaiting review, and new, reviewed
' and completed counts for today, three days and seven days. It also fills the dgvupyw grid, which
' the view and receive buttons then act on. Clicking a tab creates the embedded find form only
' once, the first time that tab is shown.
Imports lanrinia.MyYgxx
Imports lanrinia.MyState
Imports lanrinia.MainWindow_Menu

Public Class frmyw_xsdd_admin
    ''' <summary>
    ''' Passed to the permission check, to every count query and to the message push, so changing it
    ''' changes what every one of them covers.
    ''' </summary>
    Dim Ywlx As String = "销售订单"
    Sub New()
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' The permission key is Ywlx plus "_查看单据". If the check fails, the constructor closes the
        ' form and stops without doing any more setup.
        If Not Mdl_相关函数_员工.OC_Check_Ygqx(Ywlx + "_查看单据", True, "") Then
            Close()
            Exit Sub
        End If

    End Sub

#Region "总状态查询显示、操作"
    ''' <summary>
    ''' Returns False after showing the error if any query throws, and labels filled before the
    ''' failure keep their new values. Every caller ignores the return value.
    ''' </summary>
    Private Function disp_state() As Boolean
        Try
            llbwwcdj.Text = Mdl_state.Get_Djnum_NO_WC(Ywlx).ToString
            llbdshdj.Text = Mdl_state.Get_Djnum_DSH(Ywlx).ToString

            Dim Date_S As Date = Now, Date_E As Date = Now
            ' The text is converted back to a Date, so OC_format_Date must be a format that
            ' conversion can read. Today's range runs from 00:00:00 to 23:59:59.
            Date_S = Now.ToString(Mdl_全局变量.OC_format_Date) + " 00:00:00"
            Date_E = Now.ToString(Mdl_全局变量.OC_format_Date) + " 23:59:59"
            llb1new.Text = Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, Date_S, Date_E).ToString
            llb1sh.Text = Mdl_state.Get_Djnum_Time_SH(Ywlx, Date_S, Date_E).ToString
            llb1wc.Text = Mdl_state.Get_Djnum_Time_WC(Ywlx, Date_S, Date_E).ToString


            ' AddDays(-2) covers three calendar days including today; on the 10th the range starts
            ' on the 8th at 00:00:00. Date_E stays at the end of today.
            Date_S = Now.AddDays(-2).ToString(Mdl_全局变量.OC_format_Date) + " 00:00:00"
            llb3new.Text = Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, Date_S, Date_E).ToString
            llb3sh.Text = Mdl_state.Get_Djnum_Time_SH(Ywlx, Date_S, Date_E).ToString
            llb3wc.Text = Mdl_state.Get_Djnum_Time_WC(Ywlx, Date_S, Date_E).ToString

            ' Runs seven calendar days up to the end of today: on the 10th it starts on the 4th.
            Date_S = Now.AddDays(-6).ToString(Mdl_全局变量.OC_format_Date) + " 00:00:00"
            llb7new.Text = Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, Date_S, Date_E).ToString
            llb7sh.Text = Mdl_state.Get_Djnum_Time_SH(Ywlx, Date_S, Date_E).ToString
            llb7wc.Text = Mdl_state.Get_Djnum_Time_WC(Ywlx, Date_S, Date_E).ToString
            ' Fills the grid that Look_Dj and Rec_sendmessage read the selected row from.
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

    Private Sub btnrec_Click(sender As System.Object, e As System.EventArgs) Handles btnrec.Click
        ' The dashboard is refreshed only when Rec_sendmessage reports success.
        If Mdl_state.Rec_sendmessage(dgvupyw) Then
            disp_state()
        End If
    End Sub

    Private Sub frmyw_scrwd_Find_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case CType(e.KeyCode, Windows.Forms.Keys)
            Case Keys.F2
                ' F2 follows the reload button's state, so hiding or disabling that button also
                ' turns off the shortcut.
                If btnreload.Visible And btnreload.Enabled Then
                    btnreload_Click(Me, Nothing)
                End If
        End Select
    End Sub
    Private Sub btnreload_Click(sender As System.Object, e As System.EventArgs) Handles btnreload.Click
        disp_state()
    End Sub


#End Region

#Region "TAB"
    Private Sub Add_Frm_To_Set(ByRef Tb As TabPage, ByRef f As Form)
        f.WindowState = FormWindowState.Normal
        f.ControlBox = False
        f.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        f.Dock = DockStyle.Fill
        ' A form must be non-top-level before WinForms lets it be added to a control collection.
        f.TopLevel = False                                          ' 将子窗体设置为非顶级控件 
        Tb.Controls.Add(f)
        f.Show()
    End Sub

    Private Sub TabControl1_Click(sender As Object, e As System.EventArgs) Handles TabControl1.Click
        ' The close tab works as a button: clicking it while it is selected closes the dashboard.
        If TabControl1.SelectedTab.Name = Me.TabPage_close.Name Then
            Me.Close()
        End If
    End Sub
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Me.LBmain.Text = TabControl1.SelectedTab.Text
        ' An empty page means the form has not been built yet, so each tab's form is created once
        ' and reused on later visits.
        If TabControl1.SelectedTab.Controls.Count = 0 Then
            Select Case TabControl1.SelectedTab.Name
                Case TabPage_find.Name
                    Dim FRM As New frmyw_xsdd_find
                    ' The IsDisposed check skips embedding a find form that was already disposed
                    ' while it was being constructed.
                    If FRM Is Nothing OrElse FRM.IsDisposed Then
                        Return
                    End If
                    FRM.Panmain.Visible = False
                    Add_Frm_To_Set(TabControl1.SelectedTab, FRM)
                    FRM.Find_SP_Window_FLag_SetAndRet = False
            End Select
        End If
    End Sub

#End Region

    Private Sub llbdshdj_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbdshdj.LinkClicked, llb1new.LinkClicked, llb1sh.LinkClicked, llb1wc.LinkClicked, llb3new.LinkClicked, llb3sh.LinkClicked, llb3wc.LinkClicked, llb7new.LinkClicked, llb7sh.LinkClicked, llb7wc.LinkClicked, llbwwcdj.LinkClicked
        ' The label's Name is the key that tells Disp_djnum_window which count to list, so
        ' renaming a label changes what opens.
        Mdl_state.Disp_djnum_window(Ywlx, CType(sender, LinkLabel).Name)
    End Sub

    Private Sub btnsendmessage_Click(sender As System.Object, e As System.EventArgs) Handles btnsendmessage.Click
        Mdl_MainWindow_Menu.Menu_推送消息(Ywlx)
    End Sub

    Private Sub frmyw_scrwd_admin_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        disp_state()
    End Sub

    Private Sub btnaddnew_Click(sender As System.Object, e As System.EventArgs) Handles btnaddnew.Click
        Mdl_MainWindow_Menu.Menu_销售订单()
    End Sub
    Private Sub btndisprechistory_Click(sender As System.Object, e As System.EventArgs) Handles btndisprechistory.Click
        Mdl_state.dgvhistory_load(Ywlx)
    End Sub
End Class
