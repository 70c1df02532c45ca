Imports lanrinia.MyProg
Imports lanrinia.MyProg.Mdl_公共子程序

''' <summary>
''' 生产任务单分析报表: for each production task of the period, the quantity ordered and what its
''' documents have done so far: materials issued and returned, products received and returned, goods
''' sent to and back from outside workers, and purchase orders placed for it.
''' </summary>
Public Class frmreport_scrwd_zb
    Dim Class_Dgv As New Class_SQLRD_DT_DGV

    ''' <summary>
    ''' Report columns and the document types they sum; a return (退货) counts negative.
    ''' </summary>
    Private ReadOnly Cols(,) As String = {{"已领料数量", "领料出库单"}, {"已生产入库数量", "生产入库单"}, {"外加工出库数量", "外加工出库单"}, {"外加工入库数量", "外加工入库单"}, {"采购订单数量", "采购订单"}}

    Public Sub New()
        InitializeComponent()
        If Not MyYgxx.OC_Check_Ygqx("生产任务单_查看单据", True, "") Then
            Me.Close()
            Exit Sub
        End If
        DTPrq1.Value = Get_ReportFind_Start_Date()
        DTPrq2.Value = Get_ReportFind_End_Date()
    End Sub

    Public Sub Find_sp()
        Dim rd As OleDb.OleDbDataReader = Nothing
        Me.Cursor = Cursors.WaitCursor
        Try
            ' The date range selects task documents by their own date only. The per-type sums
            ' below are not limited by date, so they count every linked document whatever its
            ' date.
            Dim Where As String = " where 业务类型='生产任务单' and 作废=false and 日期 between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            ' A like match with % on both sides finds any task number containing the typed text,
            ' e.g. "0012".
            If txtscrwdh.Text <> "" Then Where &= " and 单据编号 like '%" & txtscrwdh.Text.Replace("'", "''") & "%'"
            If chkhide_wc.Checked Then Where &= " and 单据状态<>'已完成'"
            ' 单位编号 is shown as 客户编号, and 合计数量 is shown as 任务数量.
            CNmain.RunSql("select 单据编号,日期,单位编号 as 客户编号,交货日期,合计数量 as 任务数量,单据状态,已审核 from 业务单据 " & Where & " order by 日期,单据编号", rd)
            Dim Dt As New DataTable
            Dt.Load(rd)
            ' rd is reused by the grouped queries, so it is closed here.
            rd.Close()
            rd = Nothing
            ' Cols has upper bound 4, which gives five decimal columns added after the loaded
            ' ones.
            For k As Integer = 0 To Cols.GetUpperBound(0)
                Dt.Columns.Add(Cols(k, 0), GetType(Decimal))
            Next
            Dt.Columns.Add("未完成数量", GetType(Decimal))
            ' One grouped query per document type gives the signed totals per task.
            For k As Integer = 0 To Cols.GetUpperBound(0)
                Dim Sums As New Dictionary(Of String, Decimal)
                ' Each query totals one document type over all tasks, not only the listed ones,
                ' and returns count negative. For example, issues of 100 plus a return of 20 give
                ' 80.
                CNmain.RunSql("select 生产任务单_单据编号,sum(iif(退货,-1,1)*合计数量) as sl from 业务单据 where 业务类型='" & Cols(k, 1) & "' and 作废=false and 生产任务单_单据编号<>'' group by 生产任务单_单据编号", rd)
                While rd.Read
                    ' group by yields one row per task, so each key is set once.
                    Sums(OC_DbFiledVal_Ret_StrVal(rd(0))) = OC_DbFiledVal_Ret_DecimalVal(rd(1))
                End While
                rd.Close()
                rd = Nothing
                For Each r As DataRow In Dt.Rows
                    Dim Djbh As String = OC_DbFiledVal_Ret_StrVal(r("单据编号"))
                    ' A task with no documents of this type gets 0D instead of DBNull, so the
                    ' totals and the subtraction below work.
                    r(Cols(k, 0)) = If(Sums.ContainsKey(Djbh), Sums(Djbh), 0D)
                Next
            Next
            For Each r As DataRow In Dt.Rows
                ' 未完成数量 is the task quantity minus what was received, floored at 0. A task of 100
                ' with 60 received shows 40; with 120 received it shows 0.
                Dim Wwc As Decimal = OC_DbFiledVal_Ret_DecimalVal(r("任务数量")) - OC_DbFiledVal_Ret_DecimalVal(r("已生产入库数量"))
                r("未完成数量") = IIf(Wwc > 0, Wwc, 0D)
            Next
            Class_Dgv.T_Dt = Dt
            Class_Dgv.T_Dgv = DGV
            Class_Dgv.T_Add_NO = True
            Class_Dgv.T_RowHeadersVisible = True
            Class_Dgv.T_Sumcol_Text = "单据编号"
            Class_Dgv.T_Sumcol_hjcols = New String() {"任务数量", "已领料数量", "已生产入库数量", "外加工出库数量", "外加工入库数量", "采购订单数量", "未完成数量"}
            Class_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            Class_Dgv.OC_Dt_Add_No()
            Class_Dgv.OC_DT_Add_SumRow("", "", "", "")
            Class_Dgv.OC_Dt_To_Dgv()
            DGV.ReadOnly = True
        Catch ex As Exception
            MsgBox("统计出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If rd IsNot Nothing Then rd.Close()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns "" when there is no current row or no query has run yet.
    ''' </summary>
    Private Function Cur_Djbh() As String
        If DGV.CurrentRow Is Nothing OrElse Not DGV.Columns.Contains("单据编号") Then Return ""
        Return OC_DbFiledVal_Ret_StrVal(DGV.CurrentRow.Cells("单据编号").Value)
    End Function

    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Find_sp()
    End Sub

    Private Sub btnlookmx_Click(sender As Object, e As EventArgs) Handles btnlookmx.Click, DGV.DoubleClick
        If Cur_Djbh() = "" Then Exit Sub
        Dim f As New frmreport_scrwd_mx
        If f.IsDisposed Then Exit Sub
        f.Show()
        ' The detail form gets the widest date range, so it lists every document of the task. This
        ' matches the undated sums here. Its task filter is an exact match.
        f.DTPrq1.Value = OC_Min_Date
        f.DTPrq2.Value = OC_Max_Date
        f.txtscrwdh.Text = Cur_Djbh()
        f.Find_sp()
    End Sub

    Private Sub btnlookdj_Click(sender As Object, e As EventArgs) Handles btnlookdj.Click
        ' Opens the task document itself, not one of the documents linked to it.
        If Cur_Djbh() <> "" Then MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(Cur_Djbh(), "生产任务单", False, "查看", False)
    End Sub

    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        Dim f As New frmprndgv(DGV, Me.Name & "." & DGV.Name, "生产任务单分析报表", "")
        If f.IsDisposed Then Exit Sub
        f.ShowDialog()
        f.Dispose()
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Close()
    End Sub

End Class
