' A dashboard form for the 生产任务单 document type. Opening it requires the viewing permission, and
' its Load event fills link labels with document counts for today, the last 3 days and the last 7
' days through disp_state. It also fills a grid of documents pushed from upstream business types.
' A selected upstream document can be imported into a new production task form, which then
' triggers a refresh. Each query or report tab is filled on first selection with an embedded child
' form.
Imports System.Data.SqlClient
Imports lanrinia.MyState
Imports lanrinia.MyYgxx
Imports lanrinia.MainWindow_Menu
Imports lanrinia.MyDJ
Public Class frmyw_scrwd_admin
    ''' <summary>
    ''' Document-type key passed to every Mdl_state call here; the permission names are built by
    ''' appending a suffix to it.
    ''' </summary>
    Private Ywlx As String = "生产任务单"
    Sub New()
        InitializeComponent()
        ' When the viewing permission is missing, the form closes itself and the constructor stops
        ' before anything else runs.
        If Not OC_Check_Ygqx(Ywlx & "_查看单据", True, "") Then
            Me.Close()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Any exception from the count queries or the grid load is shown in a message box and turns
    ''' into False; callers here ignore the result.
    ''' </summary>
    Private Function disp_state() As Boolean
        Try
            llbwwcdj.Text = Mdl_state.Get_Djnum_NO_WC(Ywlx).ToString
            llbdshdj.Text = Mdl_state.Get_Djnum_DSH(Ywlx).ToString

            Dim dt1 As Date = Now
            Dim dt2 As Date = Now
            '今天
            dt1 = Now.ToString(OC_format_Date) & " 00:00:00"        '开始日期
            dt2 = Now.ToString(OC_format_Date) & " 23:59:59"        '截止日期
            llb1new.Text = Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, dt1, dt2).ToString
            llb1sh.Text = Mdl_state.Get_Djnum_Time_SH(Ywlx, dt1, dt2).ToString
            llb1wc.Text = Mdl_state.Get_Djnum_Time_WC(Ywlx, dt1, dt2).ToString

            '3天内
            dt1 = Now.AddDays(-2).ToString(OC_format_Date) & " 00:00:00"
            ' dt2 still holds today's end time, so this window covers three calendar days. For
            ' example, on the 10th it runs from the 8th 00:00:00 to the 10th 23:59:59.
            llb3new.Text = Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, dt1, dt2).ToString
            llb3sh.Text = Mdl_state.Get_Djnum_Time_SH(Ywlx, dt1, dt2).ToString
            llb3wc.Text = Mdl_state.Get_Djnum_Time_WC(Ywlx, dt1, dt2).ToString

            '7天内
            dt1 = Now.AddDays(-6).ToString(OC_format_Date) & " 00:00:00"
            llb7new.Text = Mdl_state.Get_Djnum_Time_NewAdd(Ywlx, dt1, dt2).ToString
            llb7sh.Text = Mdl_state.Get_Djnum_Time_SH(Ywlx, dt1, dt2).ToString
            llb7wc.Text = Mdl_state.Get_Djnum_Time_WC(Ywlx, dt1, dt2).ToString


            '读取上级业务推送的待处理单据
            Mdl_state.dgvupyw_load(dgvupyw, Ywlx)
            Return True
        Catch ex As Exception
            MessageBox.Show("显示状态失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Double-clicking the grid and clicking the button both open the selected upstream document.
    ''' </summary>
    Private Sub btnupywlookdj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvupyw.DoubleClick, btnupywlookdj.Click
        Mdl_state.Look_Dj(dgvupyw)
    End Sub

    Private Sub btnrec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnrec.Click
        ' The counts and grid are refreshed only when Rec_sendmessage reports success.
        If Mdl_state.Rec_sendmessage(dgvupyw) Then
            disp_state()
        End If
    End Sub

    Private Sub btnupywrecdj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnupywrecdj.Click
        If dgvupyw.CurrentRow Is Nothing Then
            MessageBox.Show("请选择一个单据!")
            Exit Sub
        End If
        ' The grid must expose columns named 单据编号 and 业务类型; a missing column or null cell throws
        ' here.
        Dim Djbh As String = dgvupyw.CurrentRow.Cells("单据编号").Value.ToString
        Dim Djlx As String = dgvupyw.CurrentRow.Cells("业务类型").Value.ToString
        Dim md_in As New Class_MyInData
        If Not md_in.InData_From_Djbh("生产任务单", Djlx, Djbh) Then
            Exit Sub
        End If
        ' Both checks run because And does not short-circuit; the import goes ahead if the user
        ' holds either permission.
        If Not OC_Check_Ygqx("生产任务单_存为待审核单", False, "") And Not OC_Check_Ygqx("生产任务单_存为正式单", False, "") Then
            MsgBox("权限不够:您没有生产任务单【保存为待审核单、正式单】的权限！")
            Exit Sub
        End If

        ' Menu_生产任务 may return Nothing, in which case the new form is left unfilled.
        Dim f As frmyw_scrwd = Menu_生产任务()

        If Not IsNothing(f) Then
            ' The customer is preset only when the source document's unit type is 客户.
            If md_in.IN_Ret_Dwlx = "客户" Then f.Uc_kh1.SetBh(md_in.IN_Ret_Dwbh)
            f.导入增加行(0, md_in, False)
            If Djlx = "销售订单" Then f.txtxsdddh.Text = md_in.IN_Ret_Djbh
            f.WindowState = FormWindowState.Normal
        End If
        ' The source document gets its send/receive date even when no form was opened, and the
        ' refresh that follows updates the pending grid.
        Mdl_金额_收款单_付款单.Ywdj_Set_DjSendRecRq(Djbh, Djlx)
        disp_state()
    End Sub

    Private Sub frmyw_scrwd_Find_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                ' F2 mirrors the reload button only while that button is visible and enabled.
                If btnreload.Visible And btnreload.Enabled Then
                    btnreload_Click(Me, Nothing)
                End If
        End Select
    End Sub

    Private Sub btnreload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnreload.Click
        disp_state()
    End Sub
    ''' <summary>
    ''' Turns a form into a borderless child that fills the tab; TopLevel must be False before the
    ''' form is added to another control's Controls collection.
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
        ' Clicking the tab named TabPage_close closes the whole form instead of showing a page.
        If TabControl1.SelectedTab.Name = TabPage_close.Name Then
            Me.Close()
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        LBmain.Text = TabControl1.SelectedTab.Text
        ' Each tab's form is created only once; a tab that already holds a control keeps the form
        ' it has.
        If TabControl1.SelectedTab.Controls.Count <> 0 Then
            Exit Sub
        End If

        Select Case TabControl1.SelectedTab.Name

#Region "查询、操作"

            Case TabPage_find.Name
                Dim f As New frmyw_scrwd_find
                ' The IsDisposed test skips embedding when the new form has already been disposed
                ' during construction.
                If f Is Nothing OrElse f.IsDisposed Then
                    Exit Sub
                End If
                f.Panmain.Visible = False
                Add_Frm_To_Set(TabControl1.SelectedTab, f)
                f.Find_SP_Window_FLag_SetAndRet = False

#End Region

#Region "任务单分析汇总"

            Case TabPage_report_hz.Name
                Dim f As New frmreport_scrwd_zb
                If f Is Nothing OrElse f.IsDisposed Then
                    Exit Sub
                End If
                f.Panmain.Visible = False
                Add_Frm_To_Set(TabControl1.SelectedTab, f)
#End Region

#Region "任务单分析明细"

            Case TabPage_report_mx.Name
                Dim f As New frmreport_scrwd_mx
                If f Is Nothing OrElse f.IsDisposed Then
                    Exit Sub
                End If
                f.Panmain.Visible = False
                Add_Frm_To_Set(TabControl1.SelectedTab, f)
                f.Find_SP_Window_FLag_SetAndRet = False

#End Region

        End Select

    End Sub
    ''' <summary>
    ''' One handler serves all eleven count labels, and the clicked label's Name tells
    ''' Disp_djnum_window which count to list.
    ''' </summary>
    Private Sub llbdshdj_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbdshdj.LinkClicked, llbwwcdj.LinkClicked, llb1wc.LinkClicked, llb3wc.LinkClicked, llb7wc.LinkClicked, llb1sh.LinkClicked, llb3sh.LinkClicked, llb7sh.LinkClicked, llb1new.LinkClicked, llb3new.LinkClicked, llb7new.LinkClicked
        Mdl_state.Disp_djnum_window(Ywlx, CType(sender, LinkLabel).Name)
    End Sub

    Private Sub btnsendmessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsendmessage.Click
        '推送消息
        Menu_推送消息(Ywlx)
    End Sub

    Private Sub frmyw_scrwd_admin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        disp_state()
    End Sub

    Private Sub btnaddnew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaddnew.Click
        ' Opens an empty production task form with no imported data.
        Menu_生产任务()
    End Sub

    Private Sub btndisprechistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndisprechistory.Click
        ' Shows the history for this document type.
        Mdl_state.dgvhistory_load(Ywlx)
    End Sub
End Class
