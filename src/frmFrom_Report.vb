''' <summary>
''' A plain result window: a title, two lines of text and a grid that its caller fills, with 查看单据
''' (when the grid lists documents), print and close.
''' </summary>
Public Class frmFrom_Report

    ''' <summary>Shows every row a query returned; the reader is closed.</summary>
    Public Sub Disp_SQL_Ret_Sqlrd(ByRef Sqlrd As IDataReader)
        Dim Dt As New DataTable
        Try
            Dt.Load(Sqlrd)
            DGV.DataSource = Dt
        Catch ex As Exception
            MessageBox.Show("显示查询结果失败！" & vbCrLf & ex.Message)
        Finally
            If Sqlrd IsNot Nothing Then Sqlrd.Close()
        End Try
    End Sub

    Private Sub btnlookdj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlookdj.Click
        MyState.Mdl_state.Look_Dj(DGV)
    End Sub

    Private Sub DGV_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV.DoubleClick
        If btnlookdj.Visible Then MyState.Mdl_state.Look_Dj(DGV)
    End Sub

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        Dim FRM As New frmprndgv(DGV, Me.Name & "." & DGV.Name, LBmain.Text, LB1.Text)
        If FRM.IsDisposed Then Exit Sub
        FRM.ShowDialog()
        FRM.Dispose()
    End Sub

    Private Sub btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose.Click
        Me.Close()
    End Sub
End Class
