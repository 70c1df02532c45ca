' Shows a dashboard of document counts and a pending list for the document kind held in Ywlx, and
' opens related windows and menu actions for it. The constructor runs a permission check and
' closes the form when it fails. On load, and again on the reload button or F2, disp_state fills
' the link labels and the dgvupyw grid; receiving a message refreshes them too. Clicking a count
' label opens the matching list by passing the label's name. The find tab builds its embedded form
' only on the first visit, and choosing the close tab closes this form.
Imports lanrinia.MyState
Imports lanrinia.MyYgxx

Public Class frmyw_jq_admin
    ''' <summary>
    ''' Every count query, grid load, list window and menu call in this form uses this one value, so
    ''' changing it changes the whole dashboard together.
    ''' </summary>
    Dim Ywlx As String = Ywdj_jq_ALL

    Public Sub New()
        '设计器支持所必需的
        Me.InitializeComponent()

        '在 InitializeComponent() 调用之后添加任何初始化
        If OC_Check_Ygqx("借出_查看单据", True, "") = False Then
            Me.Close()
            ' Returning here skips any further setup in the constructor once the check has failed.
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when every query and the grid load succeed. Any exception shows one
    ''' message box and returns False. Labels filled before the failure keep their new values.
    ''' Callers ignore the result.
    ''' </summary>
    Private Function disp_state() As Boolean

        Try
            Me.llbwwcdj.Text = Mdl_state.Get_Djnum_NO_WC(Ywlx).ToString
            Me.llbdshdj.Text = Mdl_state.Get_Djnum_DSH(Ywlx).ToString

            ' Both starting values are replaced below; only the parsed text dates are used.
            Dim bdate As DateTime = Now
            Dim edate As DateTime = Now
            ' Today's window runs from 00:00:00 to 23:59:59 and is built as text, so
            ' OC_format_Date must give a date that CDate can parse back in the current culture.
            bdate = CDate(Now.ToString(OC_format_Date) & " " & "00:00:00")
            edate = CDate(Now.ToString(OC_format_Date) & " " & "23:59:59")

            ' All three of today's counts share the same window, which ends at 23:59:59 on the
            ' current day.
            Me.llb1new.Text = Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, bdate, edate).ToString
            Me.llb1sh.Text = Mdl_state.Get_Djnum_Time_SH(Ywlx, bdate, edate).ToString
            Me.llb1wc.Text = Mdl_state.Get_Djnum_Time_WC(Ywlx, bdate, edate).ToString

            ' Only the start moves back; edate stays at the end of today. For example, on the 10th
            ' the window is the 8th 00:00:00 to the 10th 23:59:59, which is three calendar days
            ' including today.
            bdate = CDate(Now.AddDays(-2).ToString(OC_format_Date) & " " & "00:00:00")
            Me.llb3new.Text = Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, bdate, edate).ToString
            Me.llb3sh.Text = Mdl_state.Get_Djnum_Time_SH(Ywlx, bdate, edate).ToString
            Me.llb3wc.Text = Mdl_state.Get_Djnum_Time_WC(Ywlx, bdate, edate).ToString

            ' On the 10th this window runs from the 4th 00:00:00 to the 10th 23:59:59, which is
            ' seven calendar days including today.
            bdate = CDate(Now.AddDays(-6).ToString(OC_format_Date) & " " & "00:00:00")
            Me.llb7new.Text = Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, bdate, edate).ToString
            Me.llb7sh.Text = Mdl_state.Get_Djnum_Time_SH(Ywlx, bdate, edate).ToString
            Me.llb7wc.Text = Mdl_state.Get_Djnum_Time_WC(Ywlx, bdate, edate).ToString

            ' The grid filled here is the one that Look_Dj and Rec_sendmessage read.
            Mdl_state.dgvupyw_load(Me.dgvupyw, Ywlx)

            Return True

        Catch ex As Exception
            MessageBox.Show("显示状态失败!" & vbCrLf & ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' The button and a double-click on the grid both open the selected document in the same way.
    ''' </summary>
    Private Sub btnupywlookdj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnupywlookdj.Click, dgvupyw.DoubleClick
        Mdl_state.Look_Dj(dgvupyw)
    End Sub

    Private Sub btnrec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnrec.Click
        ' The dashboard is refreshed only when Rec_sendmessage reports success.
        If Mdl_state.Rec_sendmessage(dgvupyw) = True Then
            Call disp_state()
        End If
    End Sub

    Private Sub frmyw_scrwd_Find_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                ' F2 acts only when the reload button is both visible and enabled, so hiding or
                ' disabling the button also blocks the key.
                If Me.btnreload.Visible = True And Me.btnreload.Enabled = True Then
                    Call btnreload_Click(Me, Nothing)
                End If
        End Select
    End Sub

    Private Sub btnreload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnreload.Click
        Call disp_state()
    End Sub

    ''' <summary>
    ''' A Form must have TopLevel set to False before it can be added to a TabPage's controls,
    ''' because Windows Forms rejects a top-level form as a child control.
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

    Private Sub TabControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Click

        ' Choosing the close tab closes the whole form rather than showing a page.
        If Me.TabControl1.SelectedTab.Name = Me.TabPage_close.Name Then
            Me.Close()
            Exit Sub
        End If

    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Me.LBmain.Text = Me.TabControl1.SelectedTab.Text

        Dim frmfind As frmyw_jq_find

        ' An empty tab means its form has not been built yet. Later visits keep the embedded form
        ' and its state instead of creating another one.
        If Me.TabControl1.SelectedTab.Controls.Count = 0 Then
            Select Case Me.TabControl1.SelectedTab.Name
                Case Me.TabPage_find.Name
                    frmfind = New frmyw_jq_find
                    ' If the new find form is already disposed, nothing is embedded and the tab
                    ' stays empty, so the next visit tries again.
                    If frmfind Is Nothing OrElse frmfind.IsDisposed Then
                        Exit Sub
                    End If
                    frmfind.Panmain.Visible = False
                    Call Add_Frm_To_Set(Me.TabControl1.SelectedTab, frmfind)
                    frmfind.Find_SP_Window_FLag_SetAndRet = False

            End Select

        End If
    End Sub

    Private Sub llbdshdj_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llb1new.LinkClicked, llb3new.LinkClicked, llb7new.LinkClicked, _
                                                                                                                                  llb1sh.LinkClicked, llb3sh.LinkClicked, llb7sh.LinkClicked, _
                                                                                                                                  llb1wc.LinkClicked, llb3wc.LinkClicked, llb7wc.LinkClicked, _
                                                                                                                                  llbdshdj.LinkClicked, llbwwcdj.LinkClicked
        ' The sender label's name identifies which count was clicked, so renaming any of these
        ' labels changes what Disp_djnum_window receives.
        Mdl_state.Disp_djnum_window(Ywlx, DirectCast(sender, LinkLabel).Name)
    End Sub

    Private Sub btnsendmessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsendmessage.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_推送消息(Ywlx)
    End Sub

    Private Sub frmyw_scrwd_admin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call disp_state()
    End Sub

    Private Sub 借入ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 借入ToolStripMenuItem.Click, 借入还回ToolStripMenuItem.Click, _
                                                                                                              借出ToolStripMenuItem.Click, 借出还回ToolStripMenuItem.Click
        ' If the sender's name matches none of the four items, an empty string is passed on.
        Dim ywzt As String = ""
        Select Case DirectCast(sender, ToolStripMenuItem).Name.ToString
            Case 借入ToolStripMenuItem.Name
                ywzt = "借入"
            Case 借入还回ToolStripMenuItem.Name
                ywzt = "借入还回"
            Case 借出ToolStripMenuItem.Name
                ywzt = "借出"

            Case 借出还回ToolStripMenuItem.Name
                ywzt = "借出还回"

        End Select
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_借入_借入还回_借出_借出还回(ywzt)
    End Sub

    Private Sub btnaddnew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaddnew.Click

        ' Shows the menu at the cursor instead of anchoring it to the button.
        Me.ContextMenuStrip_add.Show(Control.MousePosition)
    End Sub
    Private Sub btndisprechistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndisprechistory.Click
        Mdl_state.dgvhistory_load(Ywlx)
    End Sub
End Class
