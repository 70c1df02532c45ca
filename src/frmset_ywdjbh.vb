Imports System.Data.OleDb

''' <summary>
''' 单据编号: each document type's numbering rule in [单据编号定义] (prefix, middle part, length of the
''' serial number and the current serial number), as MyDJBH builds the numbers from it.
''' </summary>
Public Class frmset_ywdjbh

    Private Sub frmset_ywdjbh_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The empty first choice lets a rule have no middle part.
        colzj.Items.AddRange(New Object() {"", "日期", "机器编号", "日期+机器编号"})
        Dim rd As OleDbDataReader = Nothing
        Try
            ' Rows are listed in 序号 order, with the two numeric columns read as integers.
            CNmain.RunSql("select 单据类型,前缀,中间,流水号位数,当前流水号 from [单据编号定义] order by 序号", rd)
            While rd.Read
                DGV.Rows.Add(rd("单据类型").ToString, rd("前缀").ToString, rd("中间").ToString, OC_DbFiledVal_Ret_IntegetVal(rd("流水号位数")), OC_DbFiledVal_Ret_IntegetVal(rd("当前流水号")))
            End While
        Catch ex As Exception
            MessageBox.Show("读取单据编号定义失败！" & vbCrLf & ex.Message)
        Finally
            If Not IsNothing(rd) Then rd.Close()
        End Try
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        DGV.EndEdit()
        Dim cn As OleDbConnection = Nothing
        Try
            ' Every row is updated through its own command on the connection obtained from CNmain.
            ' There is no transaction, so rows updated before an error stay saved.
            CNmain.Get_Oledb(cn)
            For Each r As DataGridViewRow In DGV.Rows
                ' OleDb binds the ? placeholders by position, so the parameters must be added in
                ' this order; their names are ignored.
                Dim cmd As New OleDbCommand("update [单据编号定义] set 前缀=?,中间=?,流水号位数=?,当前流水号=? where 单据类型=?", cn)
                cmd.Parameters.AddWithValue("@qz", OC_DbFiledVal_Ret_StrVal(r.Cells("前缀").Value))
                cmd.Parameters.AddWithValue("@zj", OC_DbFiledVal_Ret_StrVal(r.Cells("中间").Value))
                ' Val reads the leading digits and CInt converts them, so "4a" saves as 4 and text
                ' with no digits saves as 0.
                cmd.Parameters.AddWithValue("@ws", CInt(Val(OC_DbFiledVal_Ret_StrVal(r.Cells("流水号位数").Value))))
                cmd.Parameters.AddWithValue("@lsh", CInt(Val(OC_DbFiledVal_Ret_StrVal(r.Cells("当前流水号").Value))))
                ' Rows are matched on 单据类型; a type not already in the table is not inserted.
                cmd.Parameters.AddWithValue("@lx", r.Cells("单据类型").Value.ToString)
                cmd.ExecuteNonQuery()
            Next
            MessageBox.Show("单据编号定义已保存。")
        Catch ex As Exception
            MessageBox.Show("保存单据编号定义失败！" & vbCrLf & ex.Message)
        End Try
    End Sub
End Class
