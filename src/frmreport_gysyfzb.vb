Imports System.Data.OleDb

''' <summary>
''' 供应商应付帐簿: each supplier's payable over a date range: the balance brought forward, what the
''' period's documents added and took away in [金额表], and the closing balance.
''' </summary>
Public Class frmreport_gysyfzb
    ''' <summary>
    ''' Find_sp rebuilds Dt with fixed columns and binds it straight to DGV.
    ''' </summary>
    Private Dt As New DataTable

    Public Sub New()
        InitializeComponent()
        ' Without this report permission the form closes here and construction stops.
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("报表_供应商应付帐簿/往来明细", True, "") Then
            Me.Close()
            Exit Sub
        End If
    End Sub

    Private Sub my_Load(sender As Object, e As EventArgs) Handles Me.Load
        DTPrq1.Value = MyProg.Mdl_公共子程序.Get_ReportFind_Start_Date()
        DTPrq2.Value = MyProg.Mdl_公共子程序.Get_ReportFind_End_Date()
        Uc_Gys1.Fill_Val()
    End Sub

    Public Sub Find_sp()
        DGV.DataSource = Nothing
        Dim cn As OleDbConnection = Nothing
        Dim rd As OleDbDataReader = Nothing
        ' Obyw supplies each supplier's opening balance through Get_Gys_Yfk.
        Dim Obyw As New Class_gys
        Dt = New DataTable
        Dt.Columns.Add("序号", GetType(Integer))
        Dt.Columns.Add("供应商编号", GetType(String))
        Dt.Columns.Add("供应商名称", GetType(String))
        Dt.Columns.Add("上期结存", GetType(Decimal))
        Dt.Columns.Add("本期增加", GetType(Decimal))
        Dt.Columns.Add("本期减少", GetType(Decimal))
        Dt.Columns.Add("期末应付", GetType(Decimal))
        Me.Cursor = Cursors.WaitCursor
        Try
            CNmain.Get_Oledb(cn)
            ' With no supplier chosen, every supplier is listed. Otherwise the ? filters on one
            ' code, and its parameter is added only in that case, so placeholders and parameters
            ' always match.
            Dim cmd As New OleDbCommand("select 供应商编号,供应商 from [供应商信息]" & IIf(Uc_Gys1.GetBh() = "", "", " where 供应商编号=?") & " order by 供应商编号", cn)
            If Uc_Gys1.GetBh() <> "" Then cmd.Parameters.AddWithValue("@bh", Uc_Gys1.GetBh())
            rd = cmd.ExecuteReader()
            While rd.Read
                ' Each supplier gets a row numbered by its position, with all four amounts
                ' starting at 0.
                Dt.Rows.Add(Dt.Rows.Count + 1, rd("供应商编号").ToString, rd("供应商").ToString, 0D, 0D, 0D, 0D)
            End While
            rd.Close()
            rd = Nothing
            For Each r As DataRow In Dt.Rows
                ' 上期结存 is the value Get_Gys_Yfk returns for this supplier and the period start
                ' date.
                r("上期结存") = Obyw.Get_Gys_Yfk(r("供应商编号"), DTPrq1.Value)
                ' Two queries run per supplier. Positive 金额 rows sum into 本期增加 and negative ones
                ' into 本期减少 with the sign flipped, so amounts 100, -30 and 50 give 150 and 30.
                For Each Part As String In New String() {">", "<"}
                    cmd = New OleDbCommand("select sum(金额) as je from [金额表] where 单位类型='供应商' and 单位类型_单位编号=? and 日期>=? and 日期<=? and 金额" & Part & "0", cn)
                    cmd.Parameters.AddWithValue("@bh", r("供应商编号"))
                    cmd.Parameters.AddWithValue("@rq1", DTPrq1.Value)
                    cmd.Parameters.AddWithValue("@rq2", DTPrq2.Value)
                    rd = cmd.ExecuteReader()
                    ' SUM returns one row even when nothing matches, and its je is then null.
                    If rd.Read Then
                        If Part = ">" Then r("本期增加") = OC_DbFiledVal_Ret_DecimalVal(rd("je")) Else r("本期减少") = -OC_DbFiledVal_Ret_DecimalVal(rd("je"))
                    End If
                    rd.Close()
                    rd = Nothing
                Next
                ' The closing balance is opening plus additions minus reductions, for example 200
                ' + 150 - 30 = 320.
                r("期末应付") = r("上期结存") + r("本期增加") - r("本期减少")
            Next
            DGV.DataSource = Dt
        Catch ex As Exception
            MessageBox.Show("查询供应商应付帐簿失败！" & vbCrLf & ex.Message)
        Finally
            If Not IsNothing(rd) Then rd.Close()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Find_sp()
    End Sub

    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        Dim frm As New frmprndgv(DGV, Name & "." & DGV.Name, "供应商应付帐簿", "")
        If frm Is Nothing OrElse frm.IsDisposed Then Exit Sub
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
End Class
