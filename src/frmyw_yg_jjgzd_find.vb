Imports System.Data.OleDb

''' <summary>
''' 查询计件工资: the piece-rate sheets of a date range, by employee and product; a sheet opens,
''' is added or deleted from here.
''' </summary>
Public Class frmyw_yg_jjgzd_find
    ''' <summary>
    ''' One helper is reused by every search, and each search gives it a fresh DataTable.
    ''' </summary>
    Private CLass_Dgv As New Class_SQLRD_DT_DGV

    Public Sub New()
        InitializeComponent()
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("工资单_查看", True, "") = False Then Me.Close() : Exit Sub
        ' The default date range comes from the shared report start and end dates.
        DTPrq1.Value = MyProg.Mdl_公共子程序.Get_ReportFind_Start_Date()
        DTPrq2.Value = MyProg.Mdl_公共子程序.Get_ReportFind_End_Date()
    End Sub

    ''' <summary>
    ''' This accepts any state and changes nothing.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' OLE DB binds the ? markers by position, so the parameters are added in the same order as the
    ''' conditions: the two dates, then 工号, then product. The parameter names are not used.
    ''' </summary>
    Public Sub Find_sp()
        Dim cn As OleDbConnection = Nothing
        Dim rd As OleDbDataReader = Nothing
        Try
            CNmain.Get_Oledb(cn)
            ' Filtering on zb.日期 drops any detail whose header is missing, even though the join is
            ' a left join. Both date bounds are inclusive.
            Dim sql As String = "select zb.单据编号,zb.日期,zb.产品编号,mx.工号,mx.生产工序,mx.单价,mx.数量,mx.金额,mx.备注,zb.单据备注,zb.制单人 from [计件工资明细] mx left join [计件工资总表] zb on mx.单据编号=zb.单据编号 where zb.日期>=? and zb.日期<=?"
            If txtgh.Text.Trim <> "" Then sql &= " and mx.工号=?"
            If txtcpbh.Text.Trim <> "" Then sql &= " and zb.产品编号=?"
            sql &= " order by zb.单据编号"
            Dim cmd As New OleDbCommand(sql, cn)
            cmd.Parameters.AddWithValue("@rq1", DTPrq1.Value)
            cmd.Parameters.AddWithValue("@rq2", DTPrq2.Value)
            If txtgh.Text.Trim <> "" Then cmd.Parameters.AddWithValue("@gh", txtgh.Text.Trim)
            If txtcpbh.Text.Trim <> "" Then cmd.Parameters.AddWithValue("@cpbh", txtcpbh.Text.Trim)
            rd = cmd.ExecuteReader()
            CLass_Dgv.T_Dt = New DataTable
            CLass_Dgv.T_SQLreader = rd
            CLass_Dgv.T_Dgv = DGV
            ' No summary columns are set. The table name is the form name plus the grid name, the
            ' same key the print button passes.
            CLass_Dgv.T_Sumcol_Text = ""
            CLass_Dgv.T_Sumcol_hjcols = New String() {}
            CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            CLass_Dgv.OC_SQLreader_fill_DT()
            CLass_Dgv.OC_Dt_To_Dgv()
        Catch ex As Exception
            MessageBox.Show("查找计件工资出错！" & vbCrLf & ex.Message)
        Finally
            If Not IsNothing(rd) Then rd.Close()
        End Try
    End Sub

    ''' <summary>
    ''' With no current row, this shows a message and returns "". Callers treat "" as no selection.
    ''' </summary>
    Private Function Select_djbh() As String
        If IsNothing(DGV.CurrentRow) Then
            MessageBox.Show("请先选择一个单据！")
            Return ""
        End If
        Return DGV.CurrentRow.Cells("单据编号").Value.ToString
    End Function

    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Find_sp()
    End Sub

    Private Sub btnadd_Click(sender As Object, e As EventArgs) Handles btnadd.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_录入计件工资()
    End Sub

    ''' <summary>
    ''' The button and a double-click on the grid both open the selected sheet.
    ''' </summary>
    Private Sub btnlook_Click(sender As Object, e As EventArgs) Handles btnlook.Click, DGV.DoubleClick
        Dim djbh As String = Select_djbh()
        If djbh <> "" Then Ywdj_Look_DJ(djbh, "计件工资", False, "", False)
    End Sub

    Private Sub btndel_Click(sender As Object, e As EventArgs) Handles btndel.Click
        Dim djbh As String = Select_djbh()
        If djbh = "" Then Exit Sub
        If MessageBox.Show("您确认要删除计件工资单 " & djbh & " 吗？", "删除", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub
        ' The list is searched again so it reflects the Ywdj_Del call.
        Ywdj_Del({djbh}, "计件工资", False, True, True)
        Find_sp()
    End Sub

    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        Dim frm As New frmprndgv(DGV, Name & "." & DGV.Name, "计件工资", "")
        ' If the new form has already been disposed, nothing is shown.
        If frm Is Nothing OrElse frm.IsDisposed Then Exit Sub
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
End Class
