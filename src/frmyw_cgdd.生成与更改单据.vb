' Adds menu actions to the purchase order form that turn the current order's grid into a new
' acceptance or receipt document, and that change an existing order's remark or status. Each
' export handler checks the user's save rights, copies every grid row with a product code into
' parallel arrays of a Class_MyInData, opens the target form through a menu helper and fills it
' with that data plus the supplier, task-order number, purchase type and remark. A separate check
' looks for other documents on the same task order that already use a product and asks the user to
' confirm each match.
Imports lanrinia.MyProg
Imports lanrinia.MyDJ
Imports lanrinia.MainWindow_Menu

Partial Public Class frmyw_cgdd
    Inherits System.Windows.Forms.Form

    Private Sub 导出生成采购验收单ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导出生成采购验收单ToolStripMenuItem.Click
        Dim pf As frmyw_cgys
        Dim Dt As Class_MyInData
        Dim spnum As Integer
        Dim Pro_Bh As String

        ' Both rights are joined with And, so the export goes ahead if the user holds either save
        ' right and stops only when both are missing.
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("采购验收_存为待审核单", False, "") = False And MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("采购验收_存为正式单", False, "") = False Then
            MsgBox("权限不够:您没有采购验收单【保存为待审核单、正式单】的权限！")
            Exit Sub
        End If

        Dt = New Class_MyInData
        ' spnum starts at -1 so the first kept row lands at index 0; rows with an empty product
        ' code jump to wbread without taking an index, so grid rows A, blank, B give indexes 0 and
        ' 1.
        spnum = -1
        Dt.IN_Read_ywlx = "采购订单"
        Dt.IN_Ret_Djbh = TxtDjbh.Text
        Dt.IN_Ret_inck = cmbcg_type.Text
        '获取数据
        For i As Integer = 0 To DGV.Rows.Count - 1
            Pro_Bh = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("产品编号").Value.ToString)
            If Pro_Bh = "" Then GoTo wbread
            spnum = spnum + 1
            ' Each ReDim Preserve grows one parallel array by one slot, so index spnum in every
            ' array refers to the same grid row.
            ReDim Preserve Dt.IN_spbh(spnum)
            ReDim Preserve Dt.IN_SL(spnum)
            ReDim Preserve Dt.IN_Pd_Qje(spnum)
            ReDim Preserve Dt.IN_Mxbz(spnum)
            Dt.IN_spbh(spnum) = Pro_Bh
            Dt.IN_SL(spnum) = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("数量").Value.ToString)
            Dt.IN_Pd_Qje(spnum) = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("验收合格数").Value.ToString)
            Dt.IN_Mxbz(spnum) = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("备注").Value.ToString)
wbread:
        Next
        ' IN_Rec_num holds the upper bound, not the count: two kept rows give 1.
        Dt.IN_Rec_num = Dt.IN_spbh.GetUpperBound(0)
        ' Arrays are reference types, so IN_Sou_Text and IN_spbh name the same array.
        Dt.IN_Sou_Text = Dt.IN_spbh
        pf = Menu_采购验收()
        ' The menu helper can return Nothing, and then the target form is not filled in.
        If IsNothing(pf) = True Then Exit Sub
        With pf
            .Uc_Gys1.SetBh(Uc_Gys1.GetBh())
            .导入增加行(0, Dt, False)
            .txtscrwdh.Text = txtscrwdh.Text
            .cmbcg_type.Text = cmbcg_type.Text
            .WindowState = FormWindowState.Normal
            .cmbdjbz.Text = cmbdjbz.Text
        End With
    End Sub


    Private Sub 导出生成采购入库单ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导出生成采购入库单ToolStripMenuItem.Click
        Dim pf As frmyw_cgrkd
        Dim Dt As Class_MyInData
        Dim spnum As Integer
        Dim Pro_Bh As String

        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("采购入库单_存为待审核单", False, "") = False And MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("采购入库单_存为正式单", False, "") = False Then
            MsgBox("权限不够:您没有采购入库单【保存为待审核单、正式单】的权限！")
            Exit Sub
        End If
        Dt = New Class_MyInData
        spnum = -1
        Dt.IN_Read_ywlx = "采购订单"
        Dt.IN_Ret_Djbh = TxtDjbh.Text
        Dt.IN_Ret_inck = cmbcg_type.Text
        '获取数据
        For i As Integer = 0 To DGV.Rows.Count - 1
            Pro_Bh = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("产品编号").Value.ToString)
            If Pro_Bh = "" Then GoTo wbread
            spnum = spnum + 1
            ReDim Preserve Dt.IN_spbh(spnum)
            ReDim Preserve Dt.IN_SL(spnum)
            ReDim Preserve Dt.IN_DJ(spnum)
            ReDim Preserve Dt.IN_ZK(spnum)
            ReDim Preserve Dt.IN_SuiLi(spnum)
            ReDim Preserve Dt.IN_DDbh(spnum)
            ReDim Preserve Dt.IN_Mxbz(spnum)

            Dt.IN_spbh(spnum) = Pro_Bh
            ' The receipt quantity is the amount still outstanding, ordered minus already
            ' received, so 10 ordered with 4 received gives 6.
            Dt.IN_SL(spnum) = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("数量").Value.ToString) - OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("已采购入库数").Value.ToString)
            Dt.IN_DJ(spnum) = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("不含税单价").Value.ToString)
            Dt.IN_ZK(spnum) = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("折扣").Value.ToString)
            Dt.IN_SuiLi(spnum) = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("税率").Value.ToString)
            ' Every receipt line records this order's number as its source order.
            Dt.IN_DDbh(spnum) = TxtDjbh.Text
            Dt.IN_Mxbz(spnum) = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("备注").Value.ToString)

wbread:
        Next
        Dt.IN_Rec_num = Dt.IN_spbh.GetUpperBound(0)
        Dt.IN_Sou_Text = Dt.IN_spbh
        pf = Menu_采购入库()
        If IsNothing(pf) = True Then Exit Sub
        With pf
            .Uc_Gys1.SetBh(Uc_Gys1.GetBh())
            .txtscrwdh.Text = txtscrwdh.Text
            .cmbcg_type.Text = cmbcg_type.Text
            .导入增加行(0, Dt, False)
            .WindowState = FormWindowState.Normal
            .cmbdjbz.Text = cmbdjbz.Text
        End With
    End Sub


    Private Sub 更改单据备注ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        Dim DJbhlist(0) As String
        ' Nothing changes when Check_JZ_Date rejects the order's date.
        If Check_JZ_Date(DTPrq.Value) = False Then Exit Sub
        DJbhlist(0) = TxtDjbh.Text
        ' The order is reloaded only when the dialog returns True, so the form then shows the new
        ' remark.
        If Chg_Djbz_Window(DJbhlist, "采购订单") = True Then Load_Dj(TxtDjbh.Text, False)
    End Sub

    Private Sub 更改单据状态ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        Dim DJbhlist(0) As String
        If Check_JZ_Date(DTPrq.Value) = False Then Exit Sub
        DJbhlist(0) = TxtDjbh.Text
        ' As with the remark, the order is reloaded only after the status dialog returns True.
        If Chg_DjZT_Window(DJbhlist, "采购订单") = True Then Load_Dj(TxtDjbh.Text, False)
    End Sub

    Private Sub btnchg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnchg.Click
        ContextMenuStrip_chg.Show(MousePosition)
    End Sub

    ''' <summary>
    ''' Returns True when the setting is 0, when there is no task-order number or when there are no
    ''' detail rows. Otherwise it queries each line in turn and returns False as soon as the user
    ''' answers No. Any exception shows a message and also returns False, so a failed query blocks
    ''' the caller.
    ''' </summary>
    Private Function check_exist_scrwd_cpbh(ByVal ZB As _DJStruct_Ywdj_ZB, ByVal MXB() As _DJStruct_Ywdj_MX) As Boolean
        Dim Dr As OleDb.OleDbDataReader
        Dr = Nothing
        Try
            If LOA_Int_Cgdd_samp_scrwd_cp_check = 0 Then Return True
            If ZB.Scrw_Djbh = "" Then Return True
            If IsNothing(MXB) = True Then Return True

            For i As Integer = 0 To MXB.GetUpperBound(0)
                ' Dr is reused for each query, so the previous line's reader is closed before
                ' RunSql assigns a new one.
                If IsNothing(Dr) = False Then Dr.Close()
                ' Single quotes are doubled so the values fit inside the SQL string literals. The
                ' own-number filter keeps an order that is saved again from matching itself.
                CNmain.RunSql("select zb.单据编号,zb.日期 from 业务单据明细 as mx left join 业务单据 as zb on mx.单据编号=zb.单据编号 where zb.生产任务单_单据编号='" & Replace(ZB.Scrw_Djbh, "'", "''") & "' and mx.产品编号='" & Replace(MXB(i).Cpbh, "'", "''") & "' and zb.单据编号<>'" & Replace(ZB.Djbh, "'", "''") & "'", Dr)

                If Dr.HasRows = True Then
                    ' Only the first matching row is read, so the message names one earlier order
                    ' even if there are several.
                    Dr.Read()
                    If MessageBox.Show(("产品:【" & MXB(i).Cpbh & "】,已经在相同的生产任务单【" & ZB.Scrw_Djbh & "】的采购订单里有使用,您确认还要再次采购此产品吗?").ToString() & vbNewLine & vbNewLine & "相同的任务单的采购订单号:" & Dr("单据编号") & " , 日期:" & OC_DbFiledVal_Ret_DateVal(Dr("日期")).ToString(OC_format_Date) & vbNewLine & vbNewLine & "注:这个是检查每一张生产任务单的每一个物料只能生成一张采购订单,系统设置里可以关闭检查", "提醒", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Return False
                End If
            Next i

            Return True
        Catch ex As Exception
            MessageBox.Show("检查同一个任务单里采购订单产品是否有重复,失败!" & vbNewLine & ex.Message)
            Return False
        Finally
            ' Finally closes the last reader on every exit, including the early Return False.
            If IsNothing(Dr) = False Then Dr.Close()
        End Try
    End Function

    Private Sub lbdispic_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbdispic.LinkClicked
        UC_ywdj_pic_list1.Visible = Not UC_ywdj_pic_list1.Visible
        ' The label text is set after the toggle so it describes the panel's new state.
        lbdispic_text()
    End Sub

    Private Sub lbdispic_text()
        If UC_ywdj_pic_list1.Visible = True Then
            lbdispic.Text = "点击隐藏单据图片 ▲"
        Else
            lbdispic.Text = "点击添加单据图片 ▼"
        End If
    End Sub

    Private Sub frmyw_cgdd_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The change button is hidden while saving is possible, so remark and status changes are
        ' offered only when the form cannot be saved.
        If BtnSave.Visible = True And BtnSave.Enabled = True Then btnchg.Visible = False
    End Sub

    Private Sub 查看产品图片ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 查看产品图片ToolStripMenuItem.Click
        Sp.lookdocpic(DGV, True)
    End Sub

    Private Sub btnscrwd_in_zzqd_Click(sender As System.Object, e As System.EventArgs) Handles btnscrwd_in_zzqd.Click
        Dim MX As New Class_MyInData
        MX = Sp.from_ywdj_get_in_zzqd("采购订单", "生产任务单", txtscrwdh.Text)
        ' Nothing is imported when the call returns Nothing.
        If IsNothing(MX) = True Then Exit Sub
        Dim RowIndex As Integer = 0
        ' Rows are inserted at the selected grid row, or at 0 when no row is current.
        If IsNothing(DGV.CurrentRow) = False Then RowIndex = DGV.CurrentRow.Index
        导入增加行(RowIndex, MX, True)
    End Sub

End Class
