''' <summary>
''' Shows a status dashboard for one business type, held in Ywlx, and every count, grid, message and
''' history call passes that string to MyState.Mdl_state. The constructor checks the view permission
''' and closes the form when it is denied. disp_state fills the count labels and the dgvupyw grid;
''' it runs on Load, from the reload button or F2, and after a successful Rec_sendmessage. Each
''' count label opens a detail window keyed by its Name. The find tab builds its embedded search
''' form only on first selection.
''' </summary>
Public Class frmyw_xtzhd_admin
    Dim Ywlx As String = "形态转换单"
    Public Sub New()
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(Ywlx & "_" & "查看单据", True, "") Then
            ' A denied permission closes the form during construction, and Exit Sub skips any
            ' initialization that might be added below.
            Me.Close()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Returns False after showing the error if any query throws; labels already updated keep their
    ''' new values. No caller shown here reads the result.
    ''' </summary>
    Private Function disp_state() As Boolean
        Try
            llbwwcdj.Text = MyState.Mdl_state.Get_Djnum_NO_WC(Ywlx).ToString
            llbdshdj.Text = MyState.Mdl_state.Get_Djnum_DSH(Ywlx).ToString
            Dim DateS As Date = Now
            Dim DateE As Date = Now
            ' The date strings are turned back into Date values implicitly, so OC_format_Date must
            ' parse under the current culture. Today's window runs from 00:00:00 to 23:59:59.
            DateS = Now.ToString(Mdl_全局变量.OC_format_Date) & " 00:00:00"
            DateE = Now.ToString(Mdl_全局变量.OC_format_Date) & " 23:59:59"
            llb1new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, DateS, DateE).ToString
            llb1sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, DateS, DateE).ToString
            llb1wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, DateS, DateE).ToString
            ' DateE is still today's end. Going back 2 days covers three calendar days including
            ' today: on the 10th the window starts on the 8th at 00:00:00.
            DateS = Now.AddDays(-2).ToString(Mdl_全局变量.OC_format_Date) & " 00:00:00"
            llb3new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, DateS, DateE).ToString
            llb3sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, DateS, DateE).ToString
            llb3wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, DateS, DateE).ToString
            ' DateE still holds today's end, so going back 6 days gives seven calendar days
            ' including today.
            DateS = Now.AddDays(-6).ToString(Mdl_全局变量.OC_format_Date) & " 00:00:00"
            llb7new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, DateS, DateE).ToString
            llb7sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, DateS, DateE).ToString
            llb7wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, DateS, DateE).ToString
            ' Refreshes the grid that Look_Dj and Rec_sendmessage later read the selected row
            ' from.
            MyState.Mdl_state.dgvupyw_load(dgvupyw, Ywlx)
            Return True
        Catch ex As Exception
            MessageBox.Show("显示状态失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Also bound to a double-click on the grid, so both actions open the selected document.
    ''' </summary>
    Private Sub btnupywlookdj_Click(sender As Object, e As EventArgs) Handles btnupywlookdj.Click, dgvupyw.DoubleClick
        MyState.Mdl_state.Look_Dj(dgvupyw)
    End Sub

    Private Sub btnrec_Click(sender As Object, e As EventArgs) Handles btnrec.Click
        ' The counts and grid are refreshed only when Rec_sendmessage reports success.
        If MyState.Mdl_state.Rec_sendmessage(dgvupyw) Then
            disp_state()
        End If
    End Sub

    Private Sub frmyw_scrwd_Find_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                ' F2 works only while the reload button is visible and enabled, so hiding or
                ' disabling the button also disables the shortcut.
                If btnreload.Visible And btnreload.Enabled Then
                    btnreload_Click(Me, Nothing)
                End If
        End Select
    End Sub

    Private Sub btnreload_Click(sender As Object, e As EventArgs) Handles btnreload.Click
        disp_state()
    End Sub
    ''' <summary>
    ''' WinForms refuses to add a top-level form to a control collection, so TopLevel must be set to
    ''' False before Controls.Add.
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
    Private Sub TabControl1_Click(sender As Object, e As EventArgs) Handles TabControl1.Click
        ' The close tab works as a close button instead of showing a page.
        If TabControl1.SelectedTab.Name = TabPage_close.Name Then
            Me.Close()
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        LBmain.Text = TabControl1.SelectedTab.Text
        ' An empty tab means the page was never built, so its form is created once and reused on
        ' later selections.
        If TabControl1.SelectedTab.Controls.Count = 0 Then
            Select Case TabControl1.SelectedTab.Name
                Case TabPage_find.Name
                    Dim f As New frmyw_xtzhd_find
                    ' Skips embedding if the new find form was already disposed during
                    ' construction.
                    If f Is Nothing OrElse f.IsDisposed Then
                        Exit Sub
                    End If
                    f.Panmain.Visible = False
                    Add_Frm_To_Set(TabControl1.SelectedTab, f)
                    f.Find_SP_Window_FLag_SetAndRet = False
            End Select
        End If
    End Sub

    Private Sub llbdshdj_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llbdshdj.LinkClicked, llbwwcdj.LinkClicked, llb1new.LinkClicked, llb1sh.LinkClicked, llb1wc.LinkClicked, llb3new.LinkClicked, llb3sh.LinkClicked, llb3wc.LinkClicked, llb7new.LinkClicked, llb7sh.LinkClicked, llb7wc.LinkClicked
        ' The detail window is chosen from the label's Name, so renaming a label changes which
        ' list it opens.
        MyState.Mdl_state.Disp_djnum_window(Ywlx, CType(sender, LinkLabel).Name)
    End Sub

    Private Sub btnsendmessage_Click(sender As Object, e As EventArgs) Handles btnsendmessage.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_推送消息(Ywlx)
    End Sub

    Private Sub frmyw_scrwd_admin_Load(sender As Object, e As EventArgs) Handles Me.Load
        disp_state()
    End Sub

    Private Sub btnaddnew_Click(sender As Object, e As EventArgs) Handles btnaddnew.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_产品形态转换()
    End Sub

    Private Sub btndisprechistory_Click(sender As Object, e As EventArgs) Handles btndisprechistory.Click
        MyState.Mdl_state.dgvhistory_load(Ywlx)
    End Sub
End Class
