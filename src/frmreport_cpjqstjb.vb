Imports lanrinia.MyProg
Imports lanrinia.MyProg.Mdl_公共子程序

''' <summary>
''' 产品借取数统计表: per product, how many were borrowed (借入) and given back (借入还回), and how many
''' were lent (借出) and returned (借出还回) in the period, with what is still outstanding. Only
''' approved, not voided documents count.
''' </summary>
Public Class frmreport_cpjqstjb
    Dim Class_Dgv As New Class_SQLRD_DT_DGV

    Public Sub New()
        InitializeComponent()
        ' When the operator lacks "查看商品库存", the constructor closes the form and returns before the
        ' date pickers are filled.
        If Not MyYgxx.OC_Check_Ygqx("查看商品库存", True, "") Then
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
            ' Each sum wraps 数量 in an iif on 业务类型, so one grouped pass gives all four totals per
            ' product. A detail line counts only when both 单据编号 and 业务类型 match its document.
            Dim Sql As String = "select mx.产品编号,cp.产品名称,cp.规格型号,cp.类别,cp.单位" &
                ",sum(iif(dj.业务类型='借入',mx.数量,0)) as 借入数量,sum(iif(dj.业务类型='借入还回',mx.数量,0)) as 借入还回数量" &
                ",sum(iif(dj.业务类型='借出',mx.数量,0)) as 借出数量,sum(iif(dj.业务类型='借出还回',mx.数量,0)) as 借出还回数量" &
                " from (业务单据明细 mx inner join 业务单据 dj on mx.单据编号=dj.单据编号 and mx.业务类型=dj.业务类型) left join 产品信息 cp on mx.产品编号=cp.产品编号" &
                " where dj.业务类型 in ('借入','借入还回','借出','借出还回') and dj.已审核=true and dj.作废=false" &
                " and dj.日期 between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            ' One text box matches either the product code or the name, anywhere in the value.
            ' Single quotes are doubled so that a quote typed by the operator stays inside the
            ' literal.
            If txtcpbh.Text <> "" Then Sql &= " and (mx.产品编号 like '%" & txtcpbh.Text.Replace("'", "''") & "%' or cp.产品名称 like '%" & txtcpbh.Text.Replace("'", "''") & "%')"
            Sql &= " group by mx.产品编号,cp.产品名称,cp.规格型号,cp.类别,cp.单位 order by mx.产品编号"
            CNmain.RunSql(Sql, rd)
            Dim Dt As New DataTable
            Dt.Load(rd)
            ' The borrowed balance is placed directly after 借入还回数量. The lent balance is simply
            ' appended after the last column.
            Dt.Columns.Add("未还借入数量", GetType(Decimal)).SetOrdinal(Dt.Columns("借入还回数量").Ordinal + 1)
            Dt.Columns.Add("未还借出数量", GetType(Decimal))
            ' The loop runs backwards because a row can be removed inside it.
            For i As Integer = Dt.Rows.Count - 1 To 0 Step -1
                Dim r As DataRow = Dt.Rows(i)
                ' For example, 借入 10 and 借入还回 4 give 6 borrowed and not yet returned. The lent
                ' pair works the same way: 借出 8 and 借出还回 8 give 0.
                r("未还借入数量") = OC_DbFiledVal_Ret_DecimalVal(r("借入数量")) - OC_DbFiledVal_Ret_DecimalVal(r("借入还回数量"))
                r("未还借出数量") = OC_DbFiledVal_Ret_DecimalVal(r("借出数量")) - OC_DbFiledVal_Ret_DecimalVal(r("借出还回数量"))
                ' With the hide box ticked, a row is dropped only when both balances are zero. A
                ' product that was fully returned but is still lent out stays in the list.
                If chkhide_zero.Checked AndAlso CDec(r("未还借入数量")) = 0 AndAlso CDec(r("未还借出数量")) = 0 Then Dt.Rows.RemoveAt(i)
            Next
            Class_Dgv.T_Dt = Dt
            Class_Dgv.T_Dgv = DGV
            Class_Dgv.T_Add_NO = True
            Class_Dgv.T_RowHeadersVisible = True
            Class_Dgv.T_Sumcol_Text = "产品编号"
            Class_Dgv.T_Sumcol_hjcols = New String() {"借入数量", "借入还回数量", "未还借入数量", "借出数量", "借出还回数量", "未还借出数量"}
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

    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Find_sp()
    End Sub

    Private Sub btnlooksp_Click(sender As Object, e As EventArgs) Handles btnlooksp.Click, DGV.DoubleClick
        ' The column check lets a double-click or button press on a grid that has not been filled
        ' yet do nothing.
        If DGV.CurrentRow Is Nothing OrElse Not DGV.Columns.Contains("产品编号") Then Exit Sub
        Dim Cpbh As String = OC_DbFiledVal_Ret_StrVal(DGV.CurrentRow.Cells("产品编号").Value)
        If Cpbh = "" Then Exit Sub
        Dim Sp As New Class_SP
        Sp.OPEN_window_SP_Look(Cpbh)
    End Sub

    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        Dim f As New frmprndgv(DGV, Me.Name & "." & DGV.Name, "产品借取数统计表", "")
        If f.IsDisposed Then Exit Sub
        f.ShowDialog()
        f.Dispose()
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Close()
    End Sub

End Class
