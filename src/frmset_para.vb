Imports System.Data.OleDb

''' <summary>
''' 系统参数: every 新系统设置 key with its value; saved values are read back into the program at once.
''' </summary>
Public Class frmset_para

    Private Sub frmset_para_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Every key the program knows is written first, so keys not yet stored are listed too.
        Call Mdl_读系统表.Write_sysinfo()
        Load_Para()
    End Sub

    Private Sub Load_Para()
        Dim rd As OleDbDataReader = Nothing
        DGV.Rows.Clear()
        Try
            CNmain.RunSql("select 参数名,值 from [新系统设置] order by 参数名", rd)
            While rd.Read
                DGV.Rows.Add(rd("参数名").ToString, rd("值").ToString)
            End While
        Catch ex As Exception
            MessageBox.Show("读取系统参数失败！" & vbCrLf & ex.Message)
        Finally
            If Not IsNothing(rd) Then rd.Close()
        End Try
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        DGV.EndEdit()
        For Each r As DataGridViewRow In DGV.Rows
            If r.IsNewRow Then Continue For
            If Mdl_读系统表.write_sysinfo_simp_para(r.Cells(0).Value.ToString, OC_DbFiledVal_Ret_StrVal(r.Cells(1).Value)) = False Then Exit Sub
        Next
        Call Mdl_读系统表.Read_sysinfo()
        MessageBox.Show("系统参数已保存。")
    End Sub
End Class
