''' <summary>
''' Admin dashboard for one document type, fixed by Ywlx: it shows counts of documents and a grid of
''' items, and lets the user open, add or act on documents. Counts and the grid are all filled by
''' disp_state, which runs on Load, on the reload button or F2, and after a successful receive. The
''' other buttons and links pass Ywlx or the grid to shared modules that do the work. A close tab
''' closes the form, and a find tab builds its embedded form only the first time it is selected.
''' </summary>
Public Class frmyw_bfd_admin
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(Ywlx & "_查看单据", True, "") Then
            ' VB runs field initializers before the rest of the constructor body, so Ywlx is
            ' already set when this permission check runs. If the check fails, the form closes
            ' before it is shown.
            Me.Close()
            Exit Sub
        End If


    End Sub
    Private Ywlx As String = "报废单"

    Private Function disp_state() As Boolean
        Try
            ' These two counts take no time window. The six counts below are taken over three
            ' windows: today, the last three days and the last seven days.
            llbwwcdj.Text = MyState.Mdl_state.Get_Djnum_NO_WC(Ywlx).ToString
            llbdshdj.Text = MyState.Mdl_state.Get_Djnum_DSH(Ywlx).ToString

            Dim DtSt As Date = Now
            Dim DtEn As Date = Now
            ' Today's window runs from 00:00:00 to 23:59:59, built as strings in OC_format_Date
            ' and converted implicitly to Date.
            DtSt = Now.ToString(OC_format_Date) & " 00:00:00"
            DtEn = Now.ToString(OC_format_Date) & " 23:59:59"
            llb1new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, DtSt, DtEn).ToString
            llb1sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, DtSt, DtEn).ToString
            llb1wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, DtSt, DtEn).ToString
            ' AddDays(-2) makes a three-day window including today, reusing today's end time; e.g.
            ' on the 10th it runs from the 8th 00:00:00 to the 10th 23:59:59.
            DtSt = Now.AddDays(-2).ToString(OC_format_Date) & " 00:00:00"
            llb3new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, DtSt, DtEn).ToString
            llb3sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, DtSt, DtEn).ToString
            llb3wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, DtSt, DtEn).ToString
            ' AddDays(-6) gives a seven-day window that reuses today's end time, e.g. on the 10th
            ' it runs from the 3rd 00:00:00 to the 10th 23:59:59.
            DtSt = Now.AddDays(-6).ToString(OC_format_Date) & " 00:00:00"
            llb7new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, DtSt, DtEn).ToString
            llb7sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, DtSt, DtEn).ToString
            llb7wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, DtSt, DtEn).ToString

            ' The grid here is the one that Look_Dj and Rec_sendmessage later read.
            MyState.Mdl_state.dgvupyw_load(dgvupyw, Ywlx)


            Return True
        Catch ex As Exception
            ' Any failure in a query is shown to the user and turned into False instead of being
            ' thrown.
            MessageBox.Show("显示状态失败!" & vbNewLine & ex.Message)
            Return False
        End Try
    End Function

    Private Sub btnupywlookdj_Click(sender As System.Object, e As System.EventArgs) Handles btnupywlookdj.Click, _
            dgvupyw.DoubleClick
        ' Both the button and a double-click on the grid open the document for the grid's current
        ' selection.
        MyState.Mdl_state.Look_Dj(dgvupyw)
    End Sub

    Private Sub btnrec_Click(sender As System.Object, e As System.EventArgs) Handles btnrec.Click
        ' The counts and grid are refreshed only when the receive call reports success.
        If MyState.Mdl_state.Rec_sendmessage(dgvupyw) Then disp_state()
    End Sub

    Private Sub frmyw_scrwd_Find_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                ' F2 acts only while the reload button is visible and enabled. It passes Nothing
                ' as the event arguments, which the handler does not read.
                If btnreload.Visible And btnreload.Enabled = True Then
                    btnreload_Click(Me, Nothing)
                End If
        End Select
    End Sub

    Private Sub btnreload_Click(sender As System.Object, e As System.EventArgs) Handles btnreload.Click
        disp_state()
    End Sub
    ''' <summary>
    ''' 在一个tab中显示form
    ''' </summary>
    Private Sub Add_Frm_To_Set(ByRef Tb As TabPage, ByRef f As Form)
        f.WindowState = FormWindowState.Normal
        f.ControlBox = False
        f.FormBorderStyle = FormBorderStyle.None
        f.Dock = DockStyle.Fill
        ' TopLevel must be False before Controls.Add, because WinForms will not add a top-level
        ' form as a child control.
        f.TopLevel = False
        Tb.Controls.Add(f)
        f.Show()
    End Sub
    Private Sub TabControl1_Click(sender As System.Object, e As System.EventArgs) Handles TabControl1.Click

        ' The close tab works as a button: clicking it closes this form.
        If TabControl1.SelectedTab.Name = TabPage_close.Name Then
            Me.Close()
            Exit Sub
        End If
    End Sub
    Private Sub TabControl1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        LBmain.Text = TabControl1.SelectedTab.Text

        ' An empty tab means its form has not been built yet, so each tab's form is created once
        ' and kept.
        If TabControl1.SelectedTab.Controls.Count = 0 Then
            Dim f As Form
            Select Case TabControl1.SelectedTab.Name
                Case TabPage_find.Name
                    f = New frmyw_bfd_find
                    ' A form that was disposed while it was being built is not embedded.
                    If f Is Nothing OrElse f.IsDisposed Then
                        Exit Sub
                    End If
                    CType(f, frmyw_bfd_find).Panmain.Visible = False
                    Add_Frm_To_Set(TabControl1.SelectedTab, f)
                    CType(f, frmyw_bfd_find).Find_SP_Window_FLag_SetAndRet = False
            End Select
        End If
    End Sub

    Private Sub llbdshdj_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llb1wc.LinkClicked, _
        llb1sh.LinkClicked, _
        llb1new.LinkClicked, _
        llb3wc.LinkClicked, _
        llb3sh.LinkClicked, _
        llb3new.LinkClicked, _
        llb7wc.LinkClicked, _
        llb7sh.LinkClicked, _
        llb7new.LinkClicked, _
        llbdshdj.LinkClicked, _
        llbwwcdj.LinkClicked
        ' The clicked label's Name tells Disp_djnum_window which count and time window to list.
        MyState.Mdl_state.Disp_djnum_window(Ywlx, CType(sender, System.Windows.Forms.LinkLabel).Name)
    End Sub

    Private Sub btnsendmessage_Click(sender As System.Object, e As System.EventArgs) Handles btnsendmessage.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_推送消息(Ywlx)
    End Sub

    Private Sub frmyw_scrwd_admin_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        disp_state()
    End Sub

    Private Sub btnaddnew_Click(sender As System.Object, e As System.EventArgs) Handles btnaddnew.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_库存报废()
    End Sub

    Private Sub btndisprechistory_Click(sender As Object, e As EventArgs) Handles btndisprechistory.Click
        ' The history is loaded for this form's document type only.
        MyState.Mdl_state.dgvhistory_load(Ywlx)
    End Sub
End Class
