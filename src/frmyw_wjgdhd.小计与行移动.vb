' Keeps the quantity columns of the outsourced-processing arrival grid consistent and wires this
' form's menus and buttons to shared document helpers. Re_Cmp_RowVal rederives one quantity column
' from the other for a single row, then reformats that row. The barcode dialog and the merge of
' identical products rerun it over every row and then call Re_Cmp_HjVal for the totals. Browsing
' to the previous or next document opens it through Ywdj_Look_DJ and may close this form. Creating
' an acceptance document copies product codes and quantities from the grid into Class_MyInData
' arrays for a newly opened acceptance form.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq


Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx

Partial Public Class frmyw_wjgdhd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True once the row is recomputed and formatted. Returns False after showing a message
    ''' if any step throws, for example when a cell's Value is Nothing and ToString fails. Cell text
    ''' that is not numeric counts as 0.
    ''' </summary>
    Private Function Re_Cmp_RowVal(ByVal R As Integer, ByVal ChgSouColName As String) As Boolean
        Dim SpBh As String = ""
        Dim DwKg As Decimal = 0
        Dim DwSl1 As Decimal = 0
        Dim DwSl2 As Decimal = 0
        Try
            SpBh = DGV.Rows(R).Cells("产品编号").Value.ToString
            DwSl1 = 0
            If IsNumeric(DGV.Rows(R).Cells("到货数量").Value.ToString) Then
                DwSl1 = CDec(DGV.Rows(R).Cells("到货数量").Value.ToString)
            End If
            DwSl2 = 0
            If IsNumeric(DGV.Rows(R).Cells("到货数量2").Value.ToString) Then
                DwSl2 = CDec(DGV.Rows(R).Cells("到货数量2").Value.ToString)
            End If

            DwKg = 0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) Then
                DwKg = CDec(DGV.Rows(R).Cells("单品重量").Value.ToString)
            End If

            ' Only the two quantity column names cause a conversion; any other name goes straight
            ' to formatting. Example: with ChgSouColName "到货数量" and 到货数量 = 5, 到货数量2 becomes
            ' Cmp_DwSL_To_Dw2SL(SpBh, 5, ...).
            Select Case ChgSouColName
                Case "到货数量" '以单位数量 计算 单位2 数量
                    DGV.Rows(R).Cells("到货数量2").Value = Cmp_DwSL_To_Dw2SL(SpBh, DwSl1, "-987654321", "-987654321")
                Case "到货数量2"
                    DGV.Rows(R).Cells("到货数量").Value = Cmp_Dw2SL_To_DwSL(SpBh, DwSl2)
            End Select
            DwSl1 = 0
            If IsNumeric(DGV.Rows(R).Cells("到货数量").Value.ToString) Then
                DwSl1 = CDec(DGV.Rows(R).Cells("到货数量").Value.ToString)
            End If
            DwSl2 = 0
            If IsNumeric(DGV.Rows(R).Cells("到货数量2").Value.ToString) Then
                DwSl2 = CDec(DGV.Rows(R).Cells("到货数量2").Value.ToString)
            End If

            DwKg = 0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) Then
                DwKg = CDec(DGV.Rows(R).Cells("单品重量").Value.ToString)
            End If

            ' Formats the row only after both quantity cells hold their final values.
            Class_Ywdj_Table.cell_val_format(DGV, "", R)

            Return True
        Catch ex As Exception
            MessageBox.Show("计算表格行数值小计失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    Private Sub 上移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 上移ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Row_Move_Up(DGV)
    End Sub

    Private Sub 下移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 下移ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Row_Move_Down(DGV)
    End Sub

    Private Sub 清空表格ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 清空表格ToolStripMenuItem.Click

        ' Answering No leaves the grid untouched; Yes rebuilds it through Dgv_init.
        If MessageBox.Show("您确认现在要清空表格吗？", "清空", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        Dgv_init()

    End Sub

    Private Sub BtnDj_Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Up.Click
        Dim UpDjbh As String = Get_Up_Djbh(Me.TxtDjbh.Text, "外加工到货单")
        ' Get_Up_Djbh returns an empty string when there is no earlier document of this type.
        If UpDjbh = "" Then
            MessageBox.Show("没有找到上一张单据!")
            Exit Sub
        End If
        Ywdj_Look_DJ(UpDjbh, "外加工到货单", False, "", False)
        ' The current form closes only when this flag is 0; otherwise both windows stay open.
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then
            Me.Close()
        End If
    End Sub

    Private Sub BtnDj_down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Down.Click
        Dim DownDjbh As String = Get_Down_Djbh(Me.TxtDjbh.Text, "外加工到货单")
        If DownDjbh = "" Then
            MessageBox.Show("没有找到下一张单据!")
            Exit Sub
        End If
        Ywdj_Look_DJ(DownDjbh, "外加工到货单", False, "", False)
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then
            Me.Close()
        End If
    End Sub

    Private Sub BtnLook_History_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook_History.Click
        Dj_Operation_History_Look("外加工到货单", Me.TxtDjbh.Text)
    End Sub

    Private Sub 以对话框方式录入便于条形码扫描操作ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Click
        ' The modal dialog writes into the grid's 到货数量 column for the current supplier code. Every
        ' row is recomputed afterwards so that 到货数量2 follows.
        Dim Txm As New frmInput_txm("外加工到货单", Uc_Gys1.GetBh, DGV, "到货数量", "")
        Txm.ShowDialog()

        For I = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(I, "到货数量")
        Next
        Re_Cmp_HjVal()
    End Sub

    Private Sub 相同产品的数量合并为一行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 相同产品的数量合并为一行ToolStripMenuItem.Click
        ' Merging changes the set of rows, so each row and then the totals are recomputed with
        ' 到货数量 as the source column.
        DGV.YwDjTable.Dgv_SampCpbh_Megre(DGV, "到货数量")

        For I = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(I, "到货数量")
        Next
        Re_Cmp_HjVal()
    End Sub

    Private Sub Uc_gys1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Uc_Gys1.LostFocus
        ' Keeps the table helper's Dwbh equal to the supplier chosen in Uc_Gys1.
        DGV.YwDjTable.Dwbh = Uc_Gys1.GetBh
    End Sub

    Private Sub btnfind_dj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_dj.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_外加工到货单查询()
    End Sub

    Private Sub btncreat_wjgysd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncreat_wjgysd.Click
        ' Access is refused only when both permissions are missing. Because the condition uses And
        ' rather than AndAlso, both checks always run.
        If OC_Check_Ygqx("外加工验收单_存为待审核单", False, "") = False And OC_Check_Ygqx("外加工验收单_存为正式单", False, "") = False Then
            MsgBox("权限不够:您没有外加工验收单【保存为待审核单、正式单】的权限！")
            Exit Sub
        End If

        Dim R As frmyw_wjgys
        Dim Rmy As New Class_MyInData
        ' Starts at -1 so the first row that is kept gets index 0. Rows with an empty product code
        ' are skipped and use no index.
        Dim Pic_Num As Integer = -1
        Rmy.IN_Read_ywlx = "外加工到货单"
        Dim R_Val As String
        For I = 0 To DGV.Rows.Count - 1
            R_Val = OC_DbFiledVal_Ret_StrVal(DGV.Rows(I).Cells("产品编号").Value.ToString)
            If R_Val = "" Then
                Continue For
            End If
            Pic_Num += 1
            ' All four parallel arrays grow together, so one index points to the same row in each
            ' of them.
            ReDim Preserve Rmy.IN_spbh(Pic_Num), Rmy.IN_SL(Pic_Num), Rmy.IN_Pd_Qje(Pic_Num), Rmy.IN_DDbh(Pic_Num)
            Rmy.IN_spbh(Pic_Num) = R_Val
            Rmy.IN_SL(Pic_Num) = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("到货数量").Value.ToString)
            Rmy.IN_Pd_Qje(Pic_Num) = 0
            Rmy.IN_DDbh(Pic_Num) = ""
        Next
        ' IN_Rec_num holds the highest index, not the count. Example: three kept rows give 2.
        Rmy.IN_Rec_num = Rmy.IN_spbh.GetUpperBound(0)
        Rmy.IN_Sou_Text = Rmy.IN_spbh
        R = MainWindow_Menu.Mdl_MainWindow_Menu.Menu_外加工验收()
        ' Menu_外加工验收 may return Nothing, in which case nothing is imported.
        If IsNothing(R) = False Then
            R.Uc_Gys1.SetBh(Uc_Gys1.GetBh)
            R.导入增加行(0, Rmy, False)
            R.WindowState = FormWindowState.Normal
        End If

    End Sub

    Private Sub 更改单据备注ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        ' Check_JZ_Date on the document date decides whether the remark may be changed at all.
        If Check_JZ_Date(DTPrq.Value) = False Then
            Exit Sub
        End If

        Dim Djbh(0) As String
        Djbh(0) = TxtDjbh.Text
        ' The document is reloaded only when the dialog reports a change.
        If Chg_Djbz_Window(Djbh, "外加工到货单") = True Then
            Load_Dj(TxtDjbh.Text, False)
        End If

    End Sub

    Private Sub 更改单据状态ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        If Check_JZ_Date(DTPrq.Value) = False Then
            Exit Sub
        End If

        Dim Djbh(0) As String
        Djbh(0) = TxtDjbh.Text
        ' As with the remark, the document is reloaded only after the status dialog returns True.
        If Chg_DjZT_Window(Djbh, "外加工到货单") = True Then
            Load_Dj(TxtDjbh.Text, False)
        End If
    End Sub

    Private Sub btnchg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnchg.Click

        Me.ContextMenuStrip_chg.Show(Control.MousePosition)
    End Sub

    Private Sub BtnSelect_djbh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_djbh.Click
        ' The selected number replaces whatever was in txtscrwdh.
        Me.txtscrwdh.Text = Select_Djbh("生产任务单")
    End Sub

    Private Sub BtnLook_scrwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook_scrwd.Click
        ' An empty order number opens nothing.
        If Me.txtscrwdh.Text <> "" Then
            Ywdj_Look_DJ(txtscrwdh.Text, "生产任务单", False, "查看", False)
        End If

    End Sub

    Private Sub lbdispic_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbdispic.LinkClicked

        ' Toggles the picture list's visibility, then updates the link text to match the new
        ' state.
        Me.UC_ywdj_pic_list1.Visible = Not UC_ywdj_pic_list1.Visible

        lbdispic_text()
    End Sub

    Private Sub lbdispic_text()
        If UC_ywdj_pic_list1.Visible = True Then
            lbdispic.Text = "点击隐藏单据图片 ▲"
        Else
            lbdispic.Text = "点击添加单据图片 ▼"
        End If
    End Sub


    Private Sub frmyw_wjgdhd_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' btnchg is hidden only when BtnSave is both visible and enabled.
        If Me.BtnSave.Visible = True And BtnSave.Enabled = True Then
            btnchg.Visible = False
        End If
    End Sub

    Private Sub 查看产品图片ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 查看产品图片ToolStripMenuItem.Click
        Sp.lookdocpic(Me.DGV, True)
    End Sub
End Class
