' Admin dashboard for the business type held in Ywlx. The constructor checks viewing permission,
' and disp_state then fills link labels with document counts and loads the dgvupyw grid. Counts
' cover unfinished documents, documents awaiting review, and new, reviewed and completed documents
' over 1, 3 and 7 calendar days. disp_state runs on load, on the reload button or F2, and after a
' successful Rec_sendmessage. Tabs are filled lazily: the find tab gets an embedded search form
' the first time it is selected while empty, and clicking the close tab closes this form.
Imports lanrinia.MyYgxx.Mdl_相关函数_员工

Public Class frmyw_xsbj_admin
    ''' <summary>
    ''' Ywlx is passed to every count, grid, history and push call, and the permission name is built
    ''' from it as Ywlx &amp; "_查看单据".
    ''' </summary>
    Private Ywlx As String = "销售报价"

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。

        If OC_Check_Ygqx(Ywlx & "_查看单据", True, "") = False Then
            Me.Close()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Each label is set in order, so an exception leaves the labels before the failing call
    ''' updated and the rest unchanged; it then shows the message and returns False, though current
    ''' callers ignore the result.
    ''' </summary>
    Private Function disp_state() As Boolean
        Try
            Me.llbwwcdj.Text = MyState.Mdl_state.Get_Djnum_NO_WC(Ywlx).ToString
            Me.llbdshdj.Text = MyState.Mdl_state.Get_Djnum_DSH(Ywlx).ToString

            Dim DateBegin_Dim As Date = Now
            Dim DateEnd_Dim As Date = Now

            ' Dates are built as strings and converted implicitly, so OC_format_Date must parse
            ' back. The window starts at 00:00:00, so a record stamped exactly at midnight is
            ' counted.
            DateBegin_Dim = Now.ToString(OC_format_Date) & " 00:00:00"
            DateEnd_Dim = Now.ToString(OC_format_Date) & " 23:59:59"
            Me.llb1new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, DateBegin_Dim, DateEnd_Dim).ToString
            Me.llb1sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, DateBegin_Dim, DateEnd_Dim).ToString
            Me.llb1wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, DateBegin_Dim, DateEnd_Dim).ToString

            ' AddDays(-2) plus today covers 3 calendar days; the end stays today 23:59:59. On the
            ' 10th this is the 8th 00:00:00 to the 10th 23:59:59.
            DateBegin_Dim = Now.AddDays(-2).ToString(OC_format_Date) & " 00:00:00"
            Me.llb3new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, DateBegin_Dim, DateEnd_Dim).ToString
            Me.llb3sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, DateBegin_Dim, DateEnd_Dim).ToString
            Me.llb3wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, DateBegin_Dim, DateEnd_Dim).ToString

            ' AddDays(-6) plus today gives 7 calendar days, with the end still today 23:59:59; on
            ' the 10th this is the 4th 00:00:00 to the 10th 23:59:59.
            DateBegin_Dim = Now.AddDays(-6).ToString(OC_format_Date) & " 00:00:00"
            Me.llb7new.Text = MyState.Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, DateBegin_Dim, DateEnd_Dim).ToString
            Me.llb7sh.Text = MyState.Mdl_state.Get_Djnum_Time_SH(Ywlx, DateBegin_Dim, DateEnd_Dim).ToString
            Me.llb7wc.Text = MyState.Mdl_state.Get_Djnum_Time_WC(Ywlx, DateBegin_Dim, DateEnd_Dim).ToString


            MyState.Mdl_state.dgvupyw_load(dgvupyw, Ywlx)
            Return True
        Catch ex As Exception
            MessageBox.Show("显示状态失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The button and a double-click on the grid share this handler, and Look_Dj works from the
    ''' grid passed in.
    ''' </summary>
    Private Sub btnupywlookdj_Click(sender As System.Object, e As System.EventArgs) Handles btnupywlookdj.Click, dgvupyw.DoubleClick
        MyState.Mdl_state.Look_Dj(dgvupyw)
    End Sub

    Private Sub btnrec_Click(sender As System.Object, e As System.EventArgs) Handles btnrec.Click
        ' Counts are refreshed only when Rec_sendmessage returns True.
        If MyState.Mdl_state.Rec_sendmessage(dgvupyw) = True Then
            disp_state()
        End If
    End Sub

    Private Sub frmyw_scrwd_Find_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                ' F2 acts only while the reload button is visible and enabled, so hiding or
                ' disabling that button also turns off the shortcut.
                If btnreload.Visible = True And btnreload.Enabled = True Then
                    btnreload_Click(Me, Nothing)
                End If
        End Select
    End Sub

    Private Sub btnreload_Click(sender As System.Object, e As System.EventArgs) Handles btnreload.Click
        disp_state()
    End Sub

    ''' <summary>
    ''' Turns a form into a borderless child that fills the tab; TopLevel must be False before the
    ''' form is added to Controls, since adding a top-level form throws, and Show is still needed to
    ''' make it appear.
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
        If TabControl1.SelectedTab.Name = TabPage_close.Name Then
            Me.Close()
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        LBmain.Text = TabControl1.SelectedTab.Text

        ' A tab that already holds controls is skipped, so the find form is built and embedded
        ' only once and later selections reuse it.
        If TabControl1.SelectedTab.Controls.Count = 0 Then
            Select Case TabControl1.SelectedTab.Name
                Case TabPage_find.Name
                    Dim f As frmyw_xsbj_find = New frmyw_xsbj_find
                    If f IsNot Nothing AndAlso Not f.IsDisposed Then
                    Else
                        Exit Sub
                    End If

                    f.Panmain.Visible = False

                    Add_Frm_To_Set(TabControl1.SelectedTab, f)

                    f.Find_SP_Window_FLag_SetAndRet = False
                Case Else
            End Select
        End If
    End Sub

    Private Sub llbdshdj_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbdshdj.LinkClicked, llbwwcdj.LinkClicked, llb1new.LinkClicked, llb3new.LinkClicked, llb7new.LinkClicked, llb1sh.LinkClicked, llb3sh.LinkClicked, llb7sh.LinkClicked, llb1wc.LinkClicked, llb3wc.LinkClicked, llb7wc.LinkClicked
        ' The sender's Name is passed, for example "llb3sh", so each label's name decides which
        ' list is shown.
        MyState.Mdl_state.Disp_djnum_window(Ywlx, CType(sender, LinkLabel).Name)
    End Sub

    Private Sub btnsendmessage_Click(sender As System.Object, e As System.EventArgs) Handles btnsendmessage.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_推送消息(Ywlx)
    End Sub

    Private Sub frmyw_scrwd_admin_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Fills the counts and grid when the form first loads.
        disp_state()
    End Sub

    Private Sub btnaddnew_Click(sender As System.Object, e As System.EventArgs) Handles btnaddnew.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_销售报价()
    End Sub

    Private Sub btndisprechistory_Click(sender As System.Object, e As System.EventArgs) Handles btndisprechistory.Click
        MyState.Mdl_state.dgvhistory_load(Ywlx)
    End Sub
End Class
