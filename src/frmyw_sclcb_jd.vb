Imports lanrinia.MyProg
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Imports lanrinia.MyYgxx

''' <summary>
''' 产品生产进度: the steps of one production route sheet, where the quantities that arrived at and
''' were completed at each step, their times and the step state are kept up to date.
''' </summary>
Public Class frmyw_sclcb_jd
    ''' <summary>
    ''' Dt holds the rows of the loaded sheet. Save_jd writes every one of them back by id, so a
    ''' save only makes sense after Load_dj has filled it.
    ''' </summary>
    Dim Dt As DataTable
    ''' <summary>
    ''' An empty Cur_Djbh means no sheet is loaded. Save_jd then returns False, and the view button
    ''' does nothing.
    ''' </summary>
    Dim Cur_Djbh As String = ""

    ''' <summary>
    ''' Loads the steps of sheet Djbh; False when it has none.
    ''' </summary>
    Public Function Load_dj(ByVal Djbh As String) As Boolean
        Dim rd As OleDb.OleDbDataReader = Nothing
        Try
            Cur_Djbh = Djbh
            lbdjbh.Text = Djbh
            lbcpxx.Text = ""
            ' The sheet's 单位编号 is used as the product code. The product line is filled only when
            ' that code is non-empty.
            Dim Cpbh As String = OC_DbFiledVal_Ret_StrVal(CNmain.GetOneData("select 单位编号 from 业务单据 where 业务类型='生产流程表' and 单据编号='" & Djbh.Replace("'", "''") & "'"))
            If Cpbh <> "" Then
                Dim Mc As String = "", Ggxh As String = "", Dw As String = ""
                Dim Sp As New Class_SP
                Sp.Get_Sp_mc_ggxh_dw(Cpbh, Mc, Ggxh, Dw)
                lbcpxx.Text = "产品:" & Cpbh & " " & Mc & " " & Ggxh
            End If
            ' Steps come back in id order. The hidden id column is what Save_jd uses to match each
            ' row to its record.
            CNmain.RunSql("select id,生产工序,生产状态,到达合格数量,到达不合格数量,到达时间,完成合格数量,完成不合格数量,完成时间,备注 from [业务单据生产工序流程] where 单据编号='" & Djbh.Replace("'", "''") & "' order by id", rd)
            Dt = New DataTable
            Dt.Load(rd)
            DGV.DataSource = Dt
            DGV.ReadOnly = False
            For Each c As DataGridViewColumn In DGV.Columns
                ' Only id and 生产工序 are locked, so the state, quantities, times and remarks stay
                ' editable.
                c.ReadOnly = (c.Name = "id" Or c.Name = "生产工序")
            Next
            If DGV.Columns.Contains("id") Then DGV.Columns("id").Visible = False
            ' A sheet without steps still shows an empty grid, but the caller gets False.
            Return Dt.Rows.Count > 0
        Catch ex As Exception
            MessageBox.Show("读取生产进度失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If rd IsNot Nothing Then rd.Close()
        End Try
    End Function

    ''' <summary>
    ''' Writes the edited steps back in one transaction, then lets the sheet's state and current step
    ''' follow them.
    ''' </summary>
    Public Function Save_jd() As Boolean
        ' With nothing loaded it returns before any database work.
        If Dt Is Nothing OrElse Cur_Djbh = "" Then Return False
        Dim Tran As Boolean = False
        Try
            ' EndEdit pushes the cell being typed into Dt, so the loop below sees it.
            DGV.EndEdit()
            CNmain.BeginTransaction()
            ' Any Return False or exception before the commit leaves Tran True, so Finally rolls
            ' back. For example, a failed history entry undoes every row update.
            Tran = True
            For Each r As DataRow In Dt.Rows
                ' One update per row, including unchanged rows.
                CNmain.RunSql("update [业务单据生产工序流程] set 生产状态='" & OC_DbFiledVal_Ret_StrVal(r("生产状态")).Replace("'", "''") & "'" &
                              ",到达合格数量=" & OC_DbFiledVal_Ret_DecimalVal(r("到达合格数量")) &
                              ",到达不合格数量=" & OC_DbFiledVal_Ret_DecimalVal(r("到达不合格数量")) &
                              ",到达时间='" & OC_DbFiledVal_Ret_StrVal(r("到达时间")).Replace("'", "''") & "'" &
                              ",完成合格数量=" & OC_DbFiledVal_Ret_DecimalVal(r("完成合格数量")) &
                              ",完成不合格数量=" & OC_DbFiledVal_Ret_DecimalVal(r("完成不合格数量")) &
                              ",完成时间='" & OC_DbFiledVal_Ret_StrVal(r("完成时间")).Replace("'", "''") & "'" &
                              ",备注='" & OC_DbFiledVal_Ret_StrVal(r("备注")).Replace("'", "''") & "'" &
                              " where id=" & OC_DbFiledVal_Ret_IntegetVal(r("id")))
            Next
            If Not Dj_Operation_History_Add("生产流程表", Cur_Djbh, "更新生产进度", "") Then Return False
            CNmain.Commit()
            Tran = False
            ' These two calls run after the commit, outside the transaction, so they read the
            ' committed step quantities.
            scgxlc_From_CompleteSLAndLastscgxztAndRksl_Update_Djzt(Cur_Djbh)
            scgxlc_Set_CurGx(Cur_Djbh)
            Return True
        Catch ex As Exception
            MessageBox.Show("保存生产进度失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Tran Then CNmain.Rollback()
        End Try
    End Function

    Private Sub btnselect_Click(sender As Object, e As EventArgs) Handles btnselect.Click
        Dim Djbh As String = Select_Djbh("生产流程表")
        If Djbh <> "" Then Load_dj(Djbh)
    End Sub

    Private Sub btnsave_Click(sender As Object, e As EventArgs) Handles btnsave.Click
        ' Saving needs the same permission as approving a route sheet.
        If Not OC_Check_Ygqx("生产流程表_存为正式单", True, "") Then Exit Sub
        If Save_jd() Then
            MsgBox("保存操作完成！")
            ' The reload replaces the grid with what the database now holds.
            Load_dj(Cur_Djbh)
        End If
    End Sub

    Private Sub btnlookdj_Click(sender As Object, e As EventArgs) Handles btnlookdj.Click
        If Cur_Djbh <> "" Then Ywdj_Look_DJ(Cur_Djbh, "生产流程表", False, "查看", False)
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Close()
    End Sub

End Class
