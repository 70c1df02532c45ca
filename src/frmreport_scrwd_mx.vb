Imports lanrinia.MyProg
Imports lanrinia.MyProg.Mdl_公共子程序

''' <summary>
''' 生产任务单分析明细表: every line of the documents made for production tasks (issues, receipts,
''' outside work, purchases), by task, with returns counted negative.
''' </summary>
Public Class frmreport_scrwd_mx
    ''' <summary>
    ''' Shared helper that numbers the rows of the loaded table, appends the sum row and binds the
    ''' result to DGV.
    ''' </summary>
    Dim Class_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' The flag is only stored and returned; nothing in this form reads it.
    ''' </summary>
    Dim Find_SP_Window_FLag As Boolean = False

    Public Sub New()
        InitializeComponent()
        ' On refusal the constructor closes the form and returns. frmreport_scrwd_zb checks
        ' IsDisposed right after New.
        If Not MyYgxx.OC_Check_Ygqx("生产任务单_查看单据", True, "") Then
            Me.Close()
            Exit Sub
        End If
        ' The defaults are set before Show. A caller such as frmreport_scrwd_zb sets its own dates
        ' after Show and so overrides them.
        DTPrq1.Value = Get_ReportFind_Start_Date()
        DTPrq2.Value = Get_ReportFind_End_Date()
    End Sub

    ''' <summary>
    ''' Kept for the admin window, which embeds this window; this report has no product filter panel.
    ''' </summary>
    Public Property Find_SP_Window_FLag_SetAndRet As Boolean
        Get
            Return Find_SP_Window_FLag
        End Get
        Set(ByVal value As Boolean)
            Find_SP_Window_FLag = value
        End Set
    End Property

    Public Sub Find_sp()
        Dim rd As OleDb.OleDbDataReader = Nothing
        Me.Cursor = Cursors.WaitCursor
        Try
            ' The join matches on both 单据编号 and 业务类型, so documents of different types that share a
            ' number don't mix. iif(退货,-1,1) makes a returned line of 5 count as -5. Only lines of
            ' non-voided documents linked to a task are kept, and the task document itself is
            ' excluded. The left join keeps lines whose product is missing from 产品信息, with blank
            ' names.
            Dim Sql As String = "select dj.生产任务单_单据编号 as 生产任务单号,dj.业务类型,dj.单据编号,dj.日期,dj.仓库,mx.产品编号,cp.产品名称,cp.规格型号,cp.单位" &
                ",iif(dj.退货,-1,1)*mx.数量 as 数量,dj.已审核,mx.备注" &
                " from (业务单据明细 mx inner join 业务单据 dj on mx.单据编号=dj.单据编号 and mx.业务类型=dj.业务类型) left join 产品信息 cp on mx.产品编号=cp.产品编号" &
                " where dj.作废=false and dj.生产任务单_单据编号<>'' and dj.业务类型<>'生产任务单'" &
                " and dj.日期 between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            ' Doubling ' keeps a typed quote inside the SQL literal. The task number must match
            ' exactly.
            If txtscrwdh.Text <> "" Then Sql &= " and dj.生产任务单_单据编号='" & txtscrwdh.Text.Replace("'", "''") & "'"
            If txtcpbh.Text <> "" Then Sql &= " and mx.产品编号='" & txtcpbh.Text.Replace("'", "''") & "'"
            ' Rows sort by task, then date, then line id, so each task's lines stay together in
            ' the order they were entered.
            Sql &= " order by dj.生产任务单_单据编号,dj.日期,mx.id"
            CNmain.RunSql(Sql, rd)
            Dim Dt As New DataTable
            Dt.Load(rd)
            Class_Dgv.T_Dt = Dt
            Class_Dgv.T_Dgv = DGV
            Class_Dgv.T_Add_NO = True
            Class_Dgv.T_RowHeadersVisible = True
            ' The sum row's label goes in the task-number column, and only 数量 is totalled.
            Class_Dgv.T_Sumcol_Text = "生产任务单号"
            Class_Dgv.T_Sumcol_hjcols = New String() {"数量"}
            Class_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            ' The order matters: number the rows, append the sum row, then bind.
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

    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Find_sp()
    End Sub

    Private Sub BtnSelect_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_djbh.Click
        txtscrwdh.Text = Select_Djbh("生产任务单")
    End Sub

    Private Sub btnlookdj_Click(sender As Object, e As EventArgs) Handles btnlookdj.Click, DGV.DoubleClick
        ' Nothing happens before the first query, when there are no rows or no 单据编号 column.
        If DGV.CurrentRow Is Nothing OrElse Not DGV.Columns.Contains("单据编号") Then Exit Sub
        Dim Djbh As String = OC_DbFiledVal_Ret_StrVal(DGV.CurrentRow.Cells("单据编号").Value)
        If Djbh = "" Then Exit Sub
        ' The report mixes document types, so each document is opened with the type taken from its
        ' own row.
        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(Djbh, DGV.CurrentRow.Cells("业务类型").Value.ToString, False, "查看", False)
    End Sub

    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        Dim f As New frmprndgv(DGV, Me.Name & "." & DGV.Name, "生产任务单分析明细表", "")
        If f.IsDisposed Then Exit Sub
        f.ShowDialog()
        f.Dispose()
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Close()
    End Sub

End Class
