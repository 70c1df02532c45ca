' Lets the user change the production date of the batch selected in DgvPC through a date dialog,
' saving it with SP.PC_Chg_Scrq and reloading the batch grid only on success. Both change handlers
' rewrite txtScrq from DTPscrq and recompute lbdqrq with cmp_dqrq_from_scrqANDbzq.
Imports lanrinia.MyProg.Mdl_公共子程序

Partial Public Class FrmDOC
    Inherits System.Windows.Forms.Form

    Private Sub BtnPC_Chgrq_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnPC_Chgrq.Click
        Dim dqrq As String = ""
        With Me.DgvPC
            If .CurrentRow Is Nothing Then
                MessageBox.Show("请先选择一个批次！")
            Else

                dqrq = OC_DbFiledVal_Ret_StrVal(.Rows(.CurrentRow.Index).Cells("生产日期").Value)
                Dim 批次 As String = OC_DbFiledVal_Ret_StrVal(.Rows(.CurrentRow.Index).Cells("批次").Value)
                Dim 仓库 As String = OC_DbFiledVal_Ret_StrVal(.Rows(.CurrentRow.Index).Cells("仓库").Value)

                Using fs As New frmselect_rq
                fs.lbmc.Text = "生产日期："
                ' Preselects the batch's stored date only when it parses as a date; otherwise the
                ' dialog keeps its own default.
                If IsDate(dqrq) Then fs.dtprq.Value = CDate(dqrq)
                If fs.ShowDialog = DialogResult.OK Then
                    ' A False result from the save exits without reloading the grid.
                    If SP.PC_Chg_Scrq(TxtCpbh.Text, 仓库, 批次, txtbzq.Text, fs.dtprq.Value.ToString(OC_format_Date)) = False Then Exit Sub
                    Load_Spxx_dgvpc(TxtCpbh.Text)
                End If
                End Using
            End If
        End With
    End Sub


    Private Sub DTPscrq_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DTPscrq.ValueChanged
        Me.txtScrq.Text = Me.DTPscrq.Value.ToString(OC_format_Date)
        Me.lbdqrq.Text = cmp_dqrq_from_scrqANDbzq(Me.txtbzq.Text, Me.txtScrq.Text)
    End Sub
    Private Sub txtbzq_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtbzq.TextChanged
        ' Refreshes txtScrq first so that lbdqrq is computed from the picker's current date.
        Me.txtScrq.Text = Me.DTPscrq.Value.ToString(OC_format_Date)
        Me.lbdqrq.Text = cmp_dqrq_from_scrqANDbzq(Me.txtbzq.Text, Me.txtScrq.Text)
    End Sub

End Class
