Option Explicit On
Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx.Mdl_相关函数_员工
Imports lanrinia.MyDJ

''' <summary>
''' 交货日期提醒: approved sales and purchase orders, not completed, whose delivery date (交货日期)
''' falls between today and the chosen number of days ahead. The document-level twin of
''' frmreport_TX_jhrq_cp.
''' </summary>
Public Class frmreport_TX_jhrq_ywdj
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Find_sp replaces CLass_Dgv's table on every run, and the header-click handler below passes
    ''' its column index to this same instance, so sorting always works on the latest result.
    ''' </summary>
    Private CLass_Dgv As New Class_SQLRD_DT_DGV
    Private Dt As New DataTable

    ''' <summary>
    ''' The check box is saved as 1 or 0 and the day count as an integer, both under fixed parameter
    ''' names. me_Load reads the same LOC_ values back and treats only 1 as checked, so the two
    ''' handlers must keep the same encoding.
    ''' </summary>
    Private Sub me_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        LOC_Int_TX_jhrq_ywdj_software_start = IIf(chkTX_jhrq_ywdj_software_start.Checked, 1, 0)
        LOC_Int_TX_jhrq_ywdj_day = Convert.ToInt32(nudTX_jhrq_ywdj_day.Value)
        write_gsxx_simp_para("软件启动_提醒_交货日期_业务单据_软件启动", LOC_Int_TX_jhrq_ywdj_software_start.ToString)
        write_gsxx_simp_para("软件启动_提醒_交货日期_业务单据_提早天数", LOC_Int_TX_jhrq_ywdj_day.ToString)
    End Sub

    Private Sub me_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        chkTX_jhrq_ywdj_software_start.Checked = IIf(LOC_Int_TX_jhrq_ywdj_software_start = 1, True, False)
        ' The stored day count is clamped into the box's Minimum..Maximum range before it is
        ' assigned, because setting a NumericUpDown value outside that range throws. For example,
        ' a stored 400 shows as 365 when Maximum is 365.
        nudTX_jhrq_ywdj_day.Value = Math.Min(Math.Max(LOC_Int_TX_jhrq_ywdj_day, nudTX_jhrq_ywdj_day.Minimum), nudTX_jhrq_ywdj_day.Maximum)
        cmbywlx.Items.Clear()
        cmbywlx.Items.Add("所有业务")
        cmbywlx.Items.Add("销售订单")
        cmbywlx.Items.Add("采购订单")
        ' Setting Text to the first item makes the first query cover both order types. Find_sp
        ' treats "所有业务" and an empty text alike.
        cmbywlx.Text = "所有业务"
    End Sub

    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        Dim f_prn As frmprndgv = New frmprndgv(DGV, Get_Tab_Dgv_Name(), "交货日期提醒", "")
        If f_prn Is Nothing OrElse f_prn.IsDisposed Then Return
        f_prn.ShowDialog()
        f_prn.Dispose()
    End Sub
    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Find_sp()
    End Sub

    Public Sub Find_sp()
        Dim cn As OleDbConnection = Nothing
        Dim Get_Dt As OleDbDataReader = Nothing
        Me.Cursor = Cursors.WaitCursor
        Try
            Dt = New DataTable
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.Get_Oledb(cn)
            Dim cmd As New OleDbCommand("", cn)
            ' 单位编号 is read twice. The second copy, named 单位名称, only reserves the column; the loop
            ' below overwrites it with a name or an empty string.
            Dim sql As String = "select 业务类型,单据编号,日期,单位类型,单位编号,单位编号 as 单位名称,交货日期,单据状态,合计数量,合计金额,单据备注 from 业务单据"
            If cmbywlx.Text = "所有业务" Or cmbywlx.Text = "" Then
                sql &= " where 业务类型 in ('采购订单','销售订单')"
            Else
                sql &= " where 业务类型=?"
                ' OleDb matches parameters by position, not by name. This one must therefore be
                ' added before the two dates, which follow its ? in the text. When all types are
                ' chosen, no parameter is added here and the dates take the first two places.
                cmd.Parameters.AddWithValue("@ywlx", cmbywlx.Text)
            End If
            sql &= " and 作废=false and 已审核=true and 单据状态<>'已完成'"
            ' From today up to and including today plus N days: the upper bound is the day after,
            ' exclusive, so a date kept with or without a time of day compares alike.
            sql &= " and 交货日期>=? and 交货日期<? order by 交货日期,单据编号"
            cmd.Parameters.AddWithValue("@rq1", Today.ToString(OC_format_Date))
            ' For example, if today is day D and the box holds 3, the bounds are D and D+4.
            ' Delivery dates from day D through D+3 are listed. A value of 0 lists only today.
            cmd.Parameters.AddWithValue("@rq2", Today.AddDays(nudTX_jhrq_ywdj_day.Value + 1).ToString(OC_format_Date))
            cmd.CommandText = sql
            Get_Dt = cmd.ExecuteReader()
            Dt.Load(Get_Dt)

            Dt.Columns.Add("序号", GetType(Integer)).SetOrdinal(0)
            Dim Mdl_Kh As New Class_Kh
            Dim Mdl_GYS As New Class_GYS
            ' Both permission checks run once, before the loop, not once per row. Without one of
            ' them, that party type's name stays empty.
            Dim is_Can_ck_kh As Boolean = OC_Check_Ygqx("查看客户")
            Dim is_Can_ck_gys As Boolean = OC_Check_Ygqx("查看供应商")
            ' The loop runs backwards so that RemoveAt does not shift rows that are still to be
            ' visited. 序号 is filled in a separate pass afterwards, so it numbers only the rows
            ' that remain.
            For i = Dt.Rows.Count - 1 To 0 Step -1
                ' Documents of a type the operator may not open are left out.
                If Not OC_Check_Ygqx(Dt.Rows(i).Item("业务类型").ToString & "_查看单据") Then
                    Dt.Rows.RemoveAt(i)
                    Continue For
                End If
                ' The copied code is cleared first. A row whose party type is neither 客户 nor 供应商,
                ' or whose name may not be shown, therefore shows a blank instead of the code.
                Dt.Rows(i).Item("单位名称") = ""
                If Dt.Rows(i).Item("单位类型").ToString = "客户" AndAlso is_Can_ck_kh Then Dt.Rows(i).Item("单位名称") = Mdl_Kh.Get_kh_Mc(Dt.Rows(i).Item("单位编号").ToString)
                If Dt.Rows(i).Item("单位类型").ToString = "供应商" AndAlso is_Can_ck_gys Then Dt.Rows(i).Item("单位名称") = Mdl_GYS.Get_Gys_Mc(Dt.Rows(i).Item("单位编号").ToString)
            Next
            For i = 0 To Dt.Rows.Count - 1
                Dt.Rows(i).Item("序号") = i + 1
            Next

            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = "业务类型"
            CLass_Dgv.T_Sumcol_hjcols = New String() {"合计数量", "合计金额"}
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            CLass_Dgv.OC_Dt_To_Dgv()
            ' 单位类型 stays in Dt because the loop needed it. It is only hidden once the grid is
            ' bound.
            DGV.Columns("单位类型").Visible = False
            Set_DGV_YgQx(DGV, New String() {}, New String() {})
        Catch ex As Exception
            MsgBox("统计出错！" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' The reader is closed and the busy prompt removed in Finally, so both happen whether
            ' the query succeeds or the message box above is shown.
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
    ''' Cur_Dj hands back the business type and document number through its ByRef arguments. It
    ''' returns True only when a row is current and both values are non-empty, so its callers never
    ''' act on a partial key.
    ''' </summary>
    Private Function Cur_Dj(ByRef ywlx As String, ByRef djbh As String) As Boolean
        If DGV.CurrentRow Is Nothing Then
            MessageBox.Show("请先选择表格中的单据！")
            Return False
        End If
        ywlx = OC_DbFiledVal_Ret_StrVal(DGV.CurrentRow.Cells("业务类型").Value)
        djbh = OC_DbFiledVal_Ret_StrVal(DGV.CurrentRow.Cells("单据编号").Value)
        Return ywlx <> "" AndAlso djbh <> ""
    End Function
    ''' <summary>
    ''' Double-clicking the grid is routed here too. It opens the same document as the button does.
    ''' </summary>
    Private Sub btnlookdj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlookdj.Click, DGV.DoubleClick
        Dim ywlx As String = "", djbh As String = ""
        If Cur_Dj(ywlx, djbh) Then Ywdj_Look_DJ(djbh, ywlx)
    End Sub
    Private Sub btnchgdjzt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnchgdjzt.Click
        Dim ywlx As String = "", djbh As String = ""
        If Not Cur_Dj(ywlx, djbh) Then Exit Sub
        ' A completed order drops out of the list, so it is reloaded after a change.
        If Chg_DjZT_Window(New String() {djbh}, ywlx) Then Find_sp()
    End Sub

    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then proc_dgv_mouse_right(sender, e, MousePosition, "")
    End Sub
End Class
