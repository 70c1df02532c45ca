''' <summary>
''' Shows document counts and a pending-document grid for the business type held in Ywlx, and opens
''' the related windows. The constructor closes the form at once if the view permission check fails.
''' disp_state fills every count label and the grid. The form load, the reload button, the F2 key
''' and a successful receive all call it to refresh. Tab pages stay empty until first selected, when
''' the find form is embedded in them.
''' </summary>
Public Class frmyw_cght_admin
    ''' <summary>
    ''' Ywlx is passed to every permission check, count query and menu call here, so changing it
    ''' points the whole form at a different business type.
    ''' </summary>
    Dim Ywlx As String = "采购合同"
    Public Sub New()
        InitializeComponent()
        ' The permission name is Ywlx followed by "_查看单据". Close runs inside the constructor,
        ' right after InitializeComponent.
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(Ywlx & "_查看单据", True, "") = False Then
            Me.Close()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Returns True when every query succeeds. Any exception is shown in a message box and turned
    ''' into False, so callers never see it.
    ''' </summary>
    Private Function disp_state() As Boolean
        Try
            llbwwcdj.Text = MyState.Mdl_state.Get_Djnum_NO_WC(Ywlx).ToString()
            llbdshdj.Text = MyState.Mdl_state.Get_Djnum_DSH(Ywlx).ToString()
            Dim Bg As Date, Ed As Date
            Bg = Now
            Ed = Now
            ' Each window runs from 00:00:00 of its first day to 23:59:59 today. The date string
            ' is turned back into a Date when assigned.
            Bg = Now.ToString(Mdl_全局变量.OC_format_Date) & " " & "00:00:00"
            Ed = Now.ToString(Mdl_全局变量.OC_format_Date) & " " & "23:59:59"
            ' All three windows share Ed, which ends at 23:59:59 today, and only Bg moves back.
            llb1new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, Bg, Ed).ToString()
            llb1sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, Bg, Ed).ToString()
            llb1wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, Bg, Ed).ToString()

            ' AddDays(-2) makes a three-day window: today plus the two days before it, starting at
            ' midnight.
            Bg = Now.AddDays(-2).ToString(Mdl_全局变量.OC_format_Date) & " " & "00:00:00"
            llb3new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, Bg, Ed).ToString()
            llb3sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, Bg, Ed).ToString()
            llb3wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, Bg, Ed).ToString()

            ' AddDays(-6) makes a seven-day window, today included.
            Bg = Now.AddDays(-6).ToString(Mdl_全局变量.OC_format_Date) & " " & "00:00:00"
            llb7new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, Bg, Ed).ToString()
            llb7sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, Bg, Ed).ToString()
            llb7wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, Bg, Ed).ToString()

            MyState.Mdl_state.dgvupyw_load(dgvupyw, Ywlx)

            Return True
        Catch ex As Exception
            MessageBox.Show("显示状态失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Double-clicking the grid opens the selected document, the same as the button does.
    ''' </summary>
    Private Sub btnupywlookdj_Click(sender As System.Object, e As System.EventArgs) Handles btnupywlookdj.Click, dgvupyw.DoubleClick
        MyState.Mdl_state.Look_Dj(dgvupyw)
    End Sub
    Private Sub btnrec_Click(sender As System.Object, e As System.EventArgs) Handles btnrec.Click
        ' The form refreshes only when receiving reports True.
        If (MyState.Mdl_state.Rec_sendmessage(dgvupyw)) Then '接收其它业务推送过来的单据
            disp_state()
        End If
    End Sub
    Private Sub frmyw_scrwd_Find_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                ' F2 reloads only when the reload button is visible and enabled, so the key
                ' follows the button's availability.
                If btnreload.Visible And btnreload.Enabled Then
                    btnreload_Click(Me, Nothing)
                End If
        End Select
    End Sub
    Private Sub btnreload_Click(sender As System.Object, e As System.EventArgs) Handles btnreload.Click
        disp_state()
    End Sub

    ''' <summary>
    ''' TopLevel must be False before the form is added to the tab page, because a top-level form
    ''' cannot be placed inside another control.
    ''' </summary>
    Private Sub Add_Frm_To_Set(ByRef Tb As TabPage, ByRef f As Form)
        f.WindowState = FormWindowState.Normal
        f.ControlBox = False
        f.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        f.Dock = DockStyle.Fill
        f.TopLevel = False
        Tb.Controls.Add(f)
        f.Show()
    End Sub

    Private Sub TabControl1_Click(sender As Object, e As System.EventArgs) Handles TabControl1.Click
        If TabControl1.SelectedTab.Name = TabPage_close.Name Then
            Me.Close()
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        LBmain.Text = TabControl1.SelectedTab.Text
        ' A page with no controls has not been filled yet, so each page gets its form once and
        ' keeps it on later visits.
        If TabControl1.SelectedTab.Controls.Count = 0 Then
            Select Case TabControl1.SelectedTab.Name
                Case TabPage_find.Name
                    Dim frm_yw As New frmyw_cght_find
                    If frm_yw Is Nothing OrElse frm_yw.IsDisposed() Then GoTo ERR0
                    frm_yw.Panmain.Visible = False
                    Add_Frm_To_Set(TabControl1.SelectedTab, frm_yw)
                    frm_yw.Find_SP_Window_FLag_SetAndRet = False
ERR0:
                Case Else

            End Select
        End If
    End Sub

    Private Sub llbdshdj_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llb1new.LinkClicked, llb7new.LinkClicked, llb3new.LinkClicked, llb1sh.LinkClicked, llb3sh.LinkClicked, llb7sh.LinkClicked, llb1wc.LinkClicked, llb3wc.LinkClicked, llb7wc.LinkClicked, llbwwcdj.LinkClicked, llbdshdj.LinkClicked
        ' The clicked label's Name tells the detail window which count to list.
        MyState.Mdl_state.Disp_djnum_window(Ywlx, CType(sender, LinkLabel).Name)
    End Sub


    Private Sub btnsendmessage_Click(sender As System.Object, e As System.EventArgs) Handles btnsendmessage.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_推送消息(Ywlx)
    End Sub

    Private Sub frmyw_scrwd_admin_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        disp_state()
    End Sub


    Private Sub btnaddnew_Click(sender As System.Object, e As System.EventArgs) Handles btnaddnew.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购合同()
    End Sub
    Private Sub btndisprechistory_Click(sender As System.Object, e As System.EventArgs) Handles btndisprechistory.Click
        MyState.Mdl_state.dgvhistory_load(Ywlx)
    End Sub


End Class
