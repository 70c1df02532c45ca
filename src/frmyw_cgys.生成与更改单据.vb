' Handlers on a purchase acceptance form that build a purchase receipt from its grid, open dialogs
' to change the current document's remark or status, pick or view a production task order, toggle
' the picture panel and show product pictures. The receipt button checks two permissions, gathers
' the grid rows that have a product number into parallel arrays of a Class_MyInData, then opens
' the receipt form and passes it those rows, the supplier and the purchase type. The remark and
' status changes first check the allowed date range and reload the document by its number when the
' dialog returns True.
Imports lanrinia.MyDJ
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Imports lanrinia.CPublic

Partial Public Class frmyw_cgys
    Inherits System.Windows.Forms.Form

#Region "菜单—采购入库单"
    Private Sub btncreat_cgrkd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncreat_cgrkd.Click

        '检查权限----------------------------------------------------------------
        Dim nCheckQX As Boolean = Not Mdl_相关函数_员工.OC_Check_Ygqx("采购入库单_存为待审核单", False, "") And _
                                  Not Mdl_相关函数_员工.OC_Check_Ygqx("采购入库单_存为正式单", False, "")
        ' The user is refused only when both permissions are missing; either one is enough to
        ' continue.
        If nCheckQX Then
            MsgBox("权限不够:您没有采购入库单【保存为待审核单、正式单】的权限！")
            Exit Sub
        End If
        '检查权限----------------------------------------------------------------

        Dim ckd As frmyw_cgrkd
        Dim Data As New Class_MyInData
        ' Starts at -1 so the first kept row increments it to index 0; it always holds the last
        ' filled index.
        Dim zhsyl As Integer = -1
        Dim bh As String

        Data.IN_Read_ywlx = "采购验收"
        Data.IN_Ret_inck = cmbcg_type.Text

        For nRow As Integer = 0 To DGV.Rows.Count - 1
            bh = OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows(nRow).Cells("产品编号").Value.ToString)
            ' Rows without a product number are skipped and use no index, so grid rows blank, A, B
            ' land at indexes 0 and 1.
            If bh = "" Then
                GoTo next_Rows
            End If
            zhsyl += 1
            ' All seven arrays are grown together so one index refers to the same grid row in
            ' each.
            ReDim Preserve Data.IN_spbh(zhsyl), Data.IN_yksl(zhsyl), Data.IN_SL(zhsyl), Data.IN_DJ(zhsyl), _
                           Data.IN_ZK(zhsyl), Data.IN_SuiLi(zhsyl), Data.IN_DDbh(zhsyl)
            Data.IN_spbh(zhsyl) = bh
            Data.IN_SL(zhsyl) = OC_DbFiledVal_Ret_DecimalVal(Me.DGV.Rows(nRow).Cells("合格数量").Value.ToString)
            Data.IN_yksl(zhsyl) = Data.IN_SL(zhsyl)
            ' The same fixed value goes into price, discount and tax rate instead of values read
            ' from the grid.
            Data.IN_DJ(zhsyl) = -987654321
            Data.IN_ZK(zhsyl) = -987654321
            Data.IN_SuiLi(zhsyl) = -987654321
            Data.IN_DDbh(zhsyl) = OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows(nRow).Cells("采购订单编号").Value.ToString)
next_Rows:
        Next
        ' The record number is the last index, not the count: three kept rows give 2.
        Data.IN_Rec_num = Data.IN_spbh.GetUpperBound(0)
        Data.IN_Sou_Text = Data.IN_spbh
        ckd = MainWindow_Menu.Menu_采购入库()
        ' The menu call can return Nothing, and then no data is handed over.
        If Not IsNothing(ckd) Then
            ' The supplier is copied before the rows are imported into the receipt form.
            ckd.Uc_Gys1.SetBh(Me.Uc_Gys1.GetBh)
            ckd.导入增加行(0, Data, False)
            ckd.cmbcg_type.Text = cmbcg_type.Text
            ckd.WindowState = FormWindowState.Normal
        End If
    End Sub

#End Region

#Region "更改当前单金额数据"
    '更改备注值
    Private Sub 更改单据备注ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 更改单据备注ToolStripMenuItem.Click

        '检查允许修改单日期范围
        If Not Check_JZ_Date(Me.DTPrq.Value) Then Exit Sub

        ' A one-element array is built because the dialog takes a list of document numbers.
        Dim arydjbh(0) As String
        arydjbh(0) = Me.TxtDjbh.Text

        If Mdl_金额_收款单_付款单.Chg_Djbz_Window(arydjbh, "采购验收") Then
            Call Load_Dj(TxtDjbh.Text)
        End If
    End Sub

    '更改状态
    Private Sub 更改单据状态ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 更改单据状态ToolStripMenuItem.Click

        '检查允许修改单日期范围
        If Not Check_JZ_Date(Me.DTPrq.Value) Then Exit Sub

        Dim arydjbh(0) As String
        arydjbh(0) = Me.TxtDjbh.Text
        If Mdl_金额_收款单_付款单.Chg_DjZT_Window(arydjbh, "采购验收") Then
            Call Load_Dj(TxtDjbh.Text)
        End If

    End Sub

#End Region

#Region "生产任务单"

    Private Sub btnchg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnchg.Click
        ' Opens the change menu at the current cursor position.
        Me.ContextMenuStrip_chg.Show(MousePosition)
    End Sub

    Private Sub BtnSelect_djbh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_djbh.Click
        Me.txtscrwdh.Text = Mdl_公共子程序.Select_Djbh("生产任务单")
    End Sub
    Private Sub BtnLook_scrwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook_scrwd.Click
        If Me.txtscrwdh.Text <> "" Then
            Mdl_金额_收款单_付款单.Ywdj_Look_DJ(Me.txtscrwdh.Text, "生产任务单", False, "查看", False)
        End If
    End Sub
#End Region


    '显示或隐藏单据图片--lbdispic
    Private Sub lbdispic_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbdispic.LinkClicked
        ' The label text is refreshed right after the toggle so it matches the new visibility.
        UC_ywdj_pic_list1.Visible = Not UC_ywdj_pic_list1.Visible
        lbdispic_text()
    End Sub
    Private Sub lbdispic_text()
        If UC_ywdj_pic_list1.Visible Then
            lbdispic.Text = "点击隐藏单据图片 ▲"
        Else
            lbdispic.Text = "点击添加单据图片 ▼"
        End If
    End Sub

    Private Sub frmyw_cgys_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' The change button is hidden only when the save button is both visible and enabled.
        If Me.BtnSave.Visible And Me.BtnSave.Enabled = True Then
            Me.btnchg.Visible = False
        End If
    End Sub

    Private Sub 查看产品图片ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 查看产品图片ToolStripMenuItem.Click
        Sp.lookdocpic(DGV, True)
    End Sub

End Class
