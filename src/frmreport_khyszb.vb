Imports System.Data.OleDb

''' <summary>
''' 客户应收帐簿: each customer's receivable over a date range: the balance brought forward, what the
''' period's documents added and took away in [金额表], and the closing balance.
''' </summary>
Public Class frmreport_khyszb
    ''' <summary>
    ''' Replaced by a fresh table on each Find_sp, with one row per customer that gets bound to DGV.
    ''' </summary>
    Private Dt As New DataTable

    Public Sub New()
        InitializeComponent()
        ' When the check fails, the constructor closes the form and returns, so a caller should
        ' test IsDisposed before showing it.
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("报表_客户应收帐簿/往来明细", True, "") Then
            Me.Close()
            Exit Sub
        End If
    End Sub

    Private Sub my_Load(sender As Object, e As EventArgs) Handles Me.Load
        DTPrq1.Value = MyProg.Mdl_公共子程序.Get_ReportFind_Start_Date()
        DTPrq2.Value = MyProg.Mdl_公共子程序.Get_ReportFind_End_Date()
        Uc_kh1.Fill_Val()
    End Sub

    Public Sub Find_sp()
        DGV.DataSource = Nothing
        Dim cn As OleDbConnection = Nothing
        Dim rd As OleDbDataReader = Nothing
        Dim Obyw As New Class_Kh
        Dt = New DataTable
        Dt.Columns.Add("序号", GetType(Integer))
        Dt.Columns.Add("客户编号", GetType(String))
        Dt.Columns.Add("客户名称", GetType(String))
        Dt.Columns.Add("上期结存", GetType(Decimal))
        Dt.Columns.Add("本期增加", GetType(Decimal))
        Dt.Columns.Add("本期减少", GetType(Decimal))
        Dt.Columns.Add("期末应收", GetType(Decimal))
        Me.Cursor = Cursors.WaitCursor
        Try
            CNmain.Get_Oledb(cn)
            Dim cmd As New OleDbCommand("select 客户编号,客户 from [客户信息]" & IIf(Uc_kh1.GetBh() = "", "", " where 客户编号=?") & " order by 客户编号", cn)
            If Uc_kh1.GetBh() <> "" Then cmd.Parameters.AddWithValue("@bh", Uc_kh1.GetBh())
            rd = cmd.ExecuteReader()
            While rd.Read
                ' Dt.Rows.Count + 1 numbers rows from 1. All four amounts start at 0D, so a
                ' customer with no movements still shows zeros.
                Dt.Rows.Add(Dt.Rows.Count + 1, rd("客户编号").ToString, rd("客户").ToString, 0D, 0D, 0D, 0D)
            End While
            ' The loop below runs more commands on the same connection, so this reader is closed
            ' first.
            rd.Close()
            rd = Nothing
            For Each r As DataRow In Dt.Rows
                r("上期结存") = Obyw.Get_kh_Ysk(r("客户编号"), DTPrq1.Value)
                ' There are two passes per customer. The ">" pass sums the positive amounts in the
                ' range, and the "<" pass sums the negative ones. Rows with an amount of exactly 0
                ' fall in neither pass.
                For Each Part As String In New String() {">", "<"}
                    ' OleDb binds parameters by position, so they are added in the placeholder
                    ' order: customer, start date, end date. Both date bounds are inclusive.
                    cmd = New OleDbCommand("select sum(金额) as je from [金额表] where 单位类型='客户' and 单位类型_单位编号=? and 日期>=? and 日期<=? and 金额" & Part & "0", cn)
                    cmd.Parameters.AddWithValue("@bh", r("客户编号"))
                    cmd.Parameters.AddWithValue("@rq1", DTPrq1.Value)
                    cmd.Parameters.AddWithValue("@rq2", DTPrq2.Value)
                    rd = cmd.ExecuteReader()
                    If rd.Read Then
                        ' The negative sum is negated, so 本期减少 is stored as a positive figure. For
                        ' example, amounts of +500, +200 and -300 give 本期增加 700 and 本期减少 300.
                        If Part = ">" Then r("本期增加") = OC_DbFiledVal_Ret_DecimalVal(rd("je")) Else r("本期减少") = -OC_DbFiledVal_Ret_DecimalVal(rd("je"))
                    End If
                    rd.Close()
                    rd = Nothing
                Next
                ' Continuing that example with 上期结存 1000: 1000 + 700 - 300 = 1400.
                r("期末应收") = r("上期结存") + r("本期增加") - r("本期减少")
            Next
            DGV.DataSource = Dt
        Catch ex As Exception
            MessageBox.Show("查询客户应收帐簿失败！" & vbCrLf & ex.Message)
        Finally
            ' This closes a reader that was left open when an exception stopped a loop.
            If Not IsNothing(rd) Then rd.Close()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Find_sp()
    End Sub

    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        Dim frm As New frmprndgv(DGV, Name & "." & DGV.Name, "客户应收帐簿", "")
        ' This covers a print form that closed itself while it was being constructed.
        If frm Is Nothing OrElse frm.IsDisposed Then Exit Sub
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
End Class
