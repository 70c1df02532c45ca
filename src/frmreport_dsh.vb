Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx.Mdl_相关函数_员工
Imports lanrinia.MyDJ
''' <summary>
''' 待审核业务提醒: every document saved as pending (待审核, not voided) that still waits for
''' approval, from 业务单据 and 收入费用, with its own refresh timer and start-up settings.
''' </summary>
Public Class frmreport_dsh
    ''' <summary>
    ''' Dt is rebuilt by every Find_sp and handed to CLass_Dgv. DGV_ColumnHeaderMouseClick also
    ''' passes the clicked column index to CLass_Dgv.
    ''' </summary>
    Private CLass_Dgv As New Class_SQLRD_DT_DGV
    Private Dt As New DataTable

    Private Sub frmreport_dsh_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Saved on close and read back by read_gsxx at the next start.
        LOC_Int_Tx_Dsh_software_start = IIf(chkTX_Dsh_software_start.Checked, 1, 0)
        LOC_Int_TX_Dsh_disp_Noshqx_ywdj = IIf(chkTX_Dsh_disp_Noshqx_ywdj.Checked, 1, 0)
        LOC_Int_TX_Dsh_auto_refert = IIf(chkTX_Dsh_auto_refert.Checked, 1, 0)
        ' Convert.ToInt32 rounds the spinner's Decimal value to a whole number of minutes.
        LOC_Int_TX_Dsh_auto_refert_minute = Convert.ToInt32(nudTX_Dsh_auto_refert_minute.Value)
        ' Each checkbox is stored as the text 1 or 0, and the interval as its minute count, each
        ' under its own fixed key.
        write_gsxx_simp_para("软件启动_提醒_待审核_软件启动", LOC_Int_Tx_Dsh_software_start.ToString)
        write_gsxx_simp_para("软件启动_提醒_待审核_显示无审核权限单据", LOC_Int_TX_Dsh_disp_Noshqx_ywdj.ToString)
        write_gsxx_simp_para("软件启动_提醒_待审核_自动刷新", LOC_Int_TX_Dsh_auto_refert.ToString)
        write_gsxx_simp_para("软件启动_提醒_待审核_刷新时间", LOC_Int_TX_Dsh_auto_refert_minute.ToString)
    End Sub

    ''' <summary>
    ''' Load only restores the settings. The grid stays empty until Find_sp runs from the Find
    ''' button, the timer or the display checkbox.
    ''' </summary>
    Private Sub frmreport_dsh_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' Only a stored 1 checks a box; any other value leaves it unchecked.
        chkTX_Dsh_software_start.Checked = (LOC_Int_Tx_Dsh_software_start = 1)
        chkTX_Dsh_disp_Noshqx_ywdj.Checked = (LOC_Int_TX_Dsh_disp_Noshqx_ywdj = 1)
        ' The spinner throws on a value outside its range, so the stored minutes are clamped.
        nudTX_Dsh_auto_refert_minute.Value = Math.Min(Math.Max(LOC_Int_TX_Dsh_auto_refert_minute, nudTX_Dsh_auto_refert_minute.Minimum), nudTX_Dsh_auto_refert_minute.Maximum)
        ' This converts minutes to milliseconds, so 5 minutes gives 5*60*1000 = 300000. It is set
        ' here as well because assigning an unchanged Value above raises no ValueChanged event.
        Timer_dsh.Interval = CInt(nudTX_Dsh_auto_refert_minute.Value * 60 * 1000)
        chkTX_Dsh_auto_refert.Checked = (LOC_Int_TX_Dsh_auto_refert = 1)
        ' The explicit assignment covers the case where setting Checked above did not change the
        ' box and so raised no CheckedChanged event.
        Timer_dsh.Enabled = chkTX_Dsh_auto_refert.Checked
    End Sub

    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        Dim f_prn As New frmprndgv(DGV, Get_Tab_Dgv_Name(), "待审核业务", "")
        If f_prn Is Nothing OrElse f_prn.IsDisposed Then Return
        f_prn.ShowDialog()
        f_prn.Dispose()
    End Sub
    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Find_sp()
    End Sub

    Public Sub Find_sp()
        Dim Get_Dt As OleDbDataReader = Nothing
        Me.Cursor = Cursors.WaitCursor
        Try
            Dt = New DataTable
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            ' Both queries load into one Dt. The second Load merges rows by column name, so the
            ' 收入费用 aliases (单位类型_单位编号 as 单位编号, 0 as 合计数量) line up with the 业务单据 columns. 单位名称
            ' starts as a copy of the unit code and is overwritten in the loop below.
            CNmain.RunSql("select 日期,业务类型,单据编号,单位类型,单位编号,单位编号 as 单位名称,合计数量,合计金额,制单人,单据备注 from 业务单据 where 已审核=false and 作废=false order by 日期", Get_Dt)
            Dt.Load(Get_Dt)
            ' The first reader is closed and cleared before RunSql reuses the variable for the
            ' second query.
            Get_Dt.Close()
            Get_Dt = Nothing
            CNmain.RunSql("select 日期,业务类型,单据编号,单位类型,单位类型_单位编号 as 单位编号,单位类型_单位编号 as 单位名称,0 as 合计数量,合计金额,制单人,单据备注 from 收入费用 where 已审核=false and 作废=false order by 日期", Get_Dt)
            Dt.Load(Get_Dt)

            ' The customer and supplier view rights are checked once per search rather than once
            ' per row.
            Dim Can_kh As Boolean = OC_Check_Ygqx("查看客户")
            Dim Can_gys As Boolean = OC_Check_Ygqx("查看供应商")
            Dim Mdl_Kh As New Class_Kh
            Dim Mdl_GYS As New Class_GYS
            Dim Show_Noshqx As Boolean = chkTX_Dsh_disp_Noshqx_ywdj.Checked
            ' Walking backward lets RemoveAt drop a row without shifting the rows still to be
            ' visited.
            For i As Integer = Dt.Rows.Count - 1 To 0 Step -1
                Dim r As DataRow = Dt.Rows(i)
                Dim ywlx As String = r("业务类型").ToString
                ' Documents the operator may not open are never listed; those the operator may
                ' not approve are listed only when the setting asks for them.
                If Not OC_Check_Ygqx(ywlx & "_查看单据") OrElse (Not Show_Noshqx AndAlso Not OC_Check_Ygqx(ywlx & "_存为正式单")) Then
                    Dt.Rows.RemoveAt(i)
                    Continue For
                End If
                ' 单位名称 is blanked first. A row whose unit type is neither 客户 nor 供应商, or whose
                ' type the operator may not view, then shows no name instead of the copied code.
                r("单位名称") = ""
                If r("单位类型").ToString = "客户" AndAlso Can_kh Then r("单位名称") = Mdl_Kh.Get_kh_Mc(r("单位编号").ToString)
                If r("单位类型").ToString = "供应商" AndAlso Can_gys Then r("单位名称") = Mdl_GYS.Get_Gys_Mc(r("单位编号").ToString)
            Next
            ' Numbering happens after the removals, so 序号 runs over the kept rows only. If 5 rows
            ' are loaded and 2 removed, the rest get 1 to 3.
            Dt.Columns.Add("序号", GetType(Integer)).SetOrdinal(0)
            For i As Integer = 0 To Dt.Rows.Count - 1
                Dt.Rows(i)("序号") = i + 1
            Next

            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = "业务类型"
            ' 收入费用 rows carry 0 as 合计数量, so they add nothing to the quantity total.
            CLass_Dgv.T_Sumcol_hjcols = New String() {"合计数量", "合计金额"}
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            CLass_Dgv.OC_Dt_To_Dgv()
            ' 单位类型 stays in Dt because the name lookup needs it, but it is hidden in the grid.
            DGV.Columns("单位类型").Visible = False
            Set_DGV_YgQx(DGV, New String() {}, New String() {})
        Catch ex As Exception
            MsgBox("统计出错！" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' This closes the second reader, or the first one if the failure came before it was
            ' closed.
            If Not IsNothing(Get_Dt) Then Get_Dt.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub

    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub
    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim frmDgvM As New frmDgvMenu(Me, DGV, Get_Tab_Dgv_Name())
        frmDgvM.Left = MousePosition.X
        frmDgvM.Top = MousePosition.Y
        frmDgvM.ShowDialog()
        frmDgvM.Dispose()
    End Sub
    Private Function Get_Tab_Dgv_Name() As String
        Return Me.Name & "." & DGV.Name
    End Function

    ''' <summary>
    ''' This also handles DGV.DoubleClick, so both ways go through the same no-row check.
    ''' </summary>
    Private Sub btnlookdj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlookdj.Click, DGV.DoubleClick
        If DGV.CurrentRow Is Nothing Then
            MessageBox.Show("请先选择表格中的单据！")
            Exit Sub
        End If
        Dim ywlx As String = OC_DbFiledVal_Ret_StrVal(DGV.CurrentRow.Cells("业务类型").Value)
        Dim djbh As String = OC_DbFiledVal_Ret_StrVal(DGV.CurrentRow.Cells("单据编号").Value)
        ' An empty type or number ends the handler without opening anything.
        If ywlx = "" OrElse djbh = "" Then Exit Sub
        Ywdj_Look_DJ(djbh, ywlx)
    End Sub

    Private Sub chkTX_Dsh_auto_refert_CheckedChanged(sender As Object, e As EventArgs) Handles chkTX_Dsh_auto_refert.CheckedChanged
        Timer_dsh.Enabled = chkTX_Dsh_auto_refert.Checked
    End Sub
    Private Sub nudTX_Dsh_auto_refert_minute_ValueChanged(sender As Object, e As EventArgs) Handles nudTX_Dsh_auto_refert_minute.ValueChanged
        ' Applies a new minute count to the timer as soon as the spinner changes, using the same
        ' minute-to-millisecond conversion as Load.
        Timer_dsh.Interval = CInt(nudTX_Dsh_auto_refert_minute.Value * 60 * 1000)
    End Sub
    Private Sub chkTX_Dsh_disp_Noshqx_ywdj_CheckedChanged(sender As Object, e As EventArgs) Handles chkTX_Dsh_disp_Noshqx_ywdj.CheckedChanged
        ' Changing which documents are shown re-queries at once while the form is visible.
        ' Otherwise only the checkbox changes.
        If Me.Visible Then Find_sp()
    End Sub
    Private Sub Timer_dsh_Tick(sender As Object, e As EventArgs) Handles Timer_dsh.Tick
        ' Every tick reruns the full search, including the wait cursor and the progress prompt.
        Find_sp()
    End Sub

    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then proc_dgv_mouse_right(sender, e, MousePosition, "")
    End Sub
End Class
