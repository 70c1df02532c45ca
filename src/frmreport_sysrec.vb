Imports System.Data.OleDb

''' <summary>
''' 系统日志: the [系统日志] entries of a date range, optionally of one operator; selected entries
''' can be deleted.
''' </summary>
Public Class frmreport_sysrec
    ''' <summary>
    ''' The grid helper is reused by every query; its settings are assigned again each time.
    ''' </summary>
    Private CLass_Dgv As New Class_SQLRD_DT_DGV

    Private Sub frmreport_sysrec_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The default range is the last seven days up to today, and the first search runs straight
        ' from Load.
        DTPrq1.Value = Today.AddDays(-7)
        DTPrq2.Value = Today
        Find_sp()
    End Sub

    Public Sub Find_sp()
        Dim cn As OleDbConnection = Nothing
        Dim rd As OleDbDataReader = Nothing
        Try
            CNmain.Get_Oledb(cn)
            ' OleDb fills ? placeholders by position. The 工号 clause and its parameter both depend
            ' on the same trimmed-text test, so the count and order of ? always match the
            ' parameters.
            Dim cmd As New OleDbCommand("select id,日期,工号,内容,机器编号 from [系统日志] where 日期>=? and 日期<=?" & IIf(txtgh.Text.Trim = "", "", " and 工号=?") & " order by 日期 desc", cn)
            cmd.Parameters.AddWithValue("@rq1", DTPrq1.Value.Date)
            ' The end bound is one second before the next midnight, 23:59:59 of DTPrq2's day, so
            ' entries at any time on the last day are included.
            cmd.Parameters.AddWithValue("@rq2", DTPrq2.Value.Date.AddDays(1).AddSeconds(-1))
            If txtgh.Text.Trim <> "" Then cmd.Parameters.AddWithValue("@gh", txtgh.Text.Trim)
            rd = cmd.ExecuteReader()
            CLass_Dgv.T_Dt = New DataTable
            CLass_Dgv.T_SQLreader = rd
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = ""
            CLass_Dgv.T_Sumcol_hjcols = New String() {}
            CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            CLass_Dgv.OC_SQLreader_fill_DT()
            CLass_Dgv.OC_Dt_To_Dgv()
            ' id is only hidden, not removed, because BtnDel reads it from each selected row.
            If DGV.Columns.Contains("id") Then DGV.Columns("id").Visible = False
        Catch ex As Exception
            MessageBox.Show("读取系统日志失败！" & vbCrLf & ex.Message)
        Finally
            If Not IsNothing(rd) Then rd.Close()
        End Try
    End Sub

    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Find_sp()
    End Sub

    Private Sub BtnDel_Click(sender As Object, e As EventArgs) Handles BtnDel.Click
        If DGV.SelectedRows.Count = 0 Then Exit Sub
        If MessageBox.Show("您确认要删除选中的日志吗？", "删除", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub
        For Each r As DataGridViewRow In DGV.SelectedRows
            ' Each selected entry is deleted on its own by its id, and the grid is refreshed once
            ' afterwards.
            MyProg.Mdl_公共子程序.Sysrec_Del(CInt(r.Cells("id").Value))
        Next
        Find_sp()
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
End Class
