' Event handlers for the production arrival-note form ("生产到货单"). The main one turns the grid's
' product rows into a production acceptance form: each row with a product code goes into parallel
' arrays of one Class_MyInData, which is handed to the form returned by Menu_生产验收. Other handlers
' change the note's remarks or status through shared dialogs and reload it afterwards, pick or
' view a linked production task, show or hide the picture panel, and open product images.
Imports lanrinia.MyProg
Imports lanrinia.MyDJ
Imports lanrinia.MainWindow_Menu

Partial Public Class frmyw_scrkdhd
    Inherits System.Windows.Forms.Form

    Private Sub btncreat_scrkysd_Click(sender As Object, e As EventArgs) Handles btncreat_scrkysd.Click
        ' The click is refused only when both permissions are missing; either the pending-review
        ' or the formal save right is enough.
        Dim cancel As Boolean = Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("生产验收单_存为待审核单", False, "") And Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("生产验收单_存为正式单", False, "")
        If cancel Then
            MsgBox("权限不够:您没有生产验收单【保存为待审核单、正式单】的权限！")
            Exit Sub
        End If

        Dim indat As Class_MyInData = New Class_MyInData()

        ' Starting at -1 puts the first kept row at index 0, and growing all four arrays together
        ' keeps one index per product across them.
        Dim rec_i As Integer = -1
        indat.IN_Read_ywlx = "生产到货单"
        Dim spbh As String
        For i As Integer = 0 To Me.DGV.Rows.Count - 1
            ' Rows whose product code comes back empty are skipped, so array indices count kept
            ' rows, not grid rows.
            spbh = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("产品编号").Value.ToString)
            If spbh = "" Then
            Else
                rec_i = rec_i + 1
                ReDim Preserve indat.IN_spbh(rec_i)
                ReDim Preserve indat.IN_SL(rec_i)
                ReDim Preserve indat.IN_Pd_Qje(rec_i)
                ReDim Preserve indat.IN_DDbh(rec_i)
                indat.IN_spbh(rec_i) = spbh
                indat.IN_SL(rec_i) = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("到货数量").Value.ToString)
                indat.IN_Pd_Qje(rec_i) = 0
                indat.IN_DDbh(rec_i) = ""
            End If
        Next
        ' IN_Rec_num holds the upper bound, one less than the count: three kept rows give 2.
        indat.IN_Rec_num = indat.IN_spbh.GetUpperBound(0)
        indat.IN_Sou_Text = indat.IN_spbh
        Dim frm As frmyw_scrkys
        frm = Menu_生产验收()
        ' Rows are imported only when Menu_生产验收 returned a form.
        If Not IsNothing(frm) Then
            frm.导入增加行(0, indat, False)
            frm.WindowState = FormWindowState.Normal
        End If
    End Sub
    Private Sub 更改单据备注ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        ' Check_JZ_Date must pass for the document date, or nothing is changed.
        If Check_JZ_Date(Me.DTPrq.Value) = False Then Exit Sub
        Dim OBJS(0) As String
        OBJS(0) = Me.TxtDjbh.Text
        Dim ret As Boolean
        ret = Chg_Djbz_Window(OBJS, "生产到货单")
        If ret = True Then
            ' After a successful change the note is reloaded so the form shows the stored values.
            Load_Dj(Me.TxtDjbh.Text, False)
        End If
    End Sub

    Private Sub 更改单据状态ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        If Check_JZ_Date(Me.DTPrq.Value) = False Then Exit Sub
        Dim OBJS(0) As String
        OBJS(0) = Me.TxtDjbh.Text
        Dim ret As Boolean
        ret = Chg_DjZT_Window(OBJS, "生产到货单")
        If ret = True Then
            Load_Dj(Me.TxtDjbh.Text, False)
        End If
    End Sub

    Private Sub btnchg_Click(sender As Object, e As EventArgs) Handles btnchg.Click
        ContextMenuStrip_chg.Show(MousePosition)
    End Sub

    Private Sub BtnSelect_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_djbh.Click
        Me.txtscrwdh.Text = Select_Djbh("生产任务单")
    End Sub

    Private Sub BtnLook_scrwd_Click(sender As Object, e As EventArgs) Handles BtnLook_scrwd.Click
        If Me.txtscrwdh.Text <> "" Then
            Call Ywdj_Look_DJ(Me.txtscrwdh.Text, "生产任务单", False, "查看", False)
        End If
    End Sub

    Private Sub lbdispic_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lbdispic.LinkClicked
        Me.UC_ywdj_pic_list1.Visible = Not Me.UC_ywdj_pic_list1.Visible
        ' This keeps the link text in step with the panel's new visibility.
        lbdispic_text()
    End Sub
    Private Sub lbdispic_text()
        If Me.UC_ywdj_pic_list1.Visible = True Then
            Me.lbdispic.Text = "点击隐藏单据图片 ▲"
        Else
            Me.lbdispic.Text = "点击添加单据图片 ▼"
        End If
    End Sub

    Private Sub frmyw_scrkdhd_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' While Save is visible and enabled, the change-menu button is hidden.
        If Me.BtnSave.Visible And Me.BtnSave.Enabled Then Me.btnchg.Visible = False
    End Sub

    Private Sub 查看产品图片ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 查看产品图片ToolStripMenuItem.Click
        Me.Sp.lookdocpic(Me.DGV, True)
    End Sub

End Class
