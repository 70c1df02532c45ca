Imports lanrinia.MyYgxx

''' <summary>用户组: the user groups with their operator counts; add, change or delete a group.</summary>
Public Class frmYgusergroup_Find

    Private Sub frmYgusergroup_Find_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Disp_List()
    End Sub

    Private Sub Disp_List()
        Try
            ' This ComboBox is never shown. It only lets Fill_UserGroup's list of group names be
            ' reused here.
            Dim cmb As New ComboBox
            Fill_UserGroup(cmb)
            Dim dt As New DataTable
            dt.Columns.Add("用户组", GetType(String))
            dt.Columns.Add("员工数", GetType(Integer))
            For Each o As Object In cmb.Items
                ' Runs one query per group and counts the 员工信息 rows whose 用户组 equals that name.
                dt.Rows.Add(o.ToString, Mdl_相关函数_员工.Yg_Query("select 工号 from 员工信息 where 用户组=?", o.ToString).Rows.Count)
            Next
            DGV.DataSource = dt
        Catch ex As Exception
            MessageBox.Show("读取用户组失败！" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' An empty return means nothing is selected, and both callers stop on it.
    ''' </summary>
    Private Function Curr_Name() As String
        If DGV.CurrentRow Is Nothing Then
            MessageBox.Show("请先在表格中选取一个用户组！")
            Return ""
        End If
        Return DGV.CurrentRow.Cells("用户组").Value.ToString
    End Function

    Private Sub Open_Group(ByVal Name As String)
        Dim frm As New frmYgUserGroup
        ' An empty name opens a blank form for a new group. The list reloads only when the group
        ' was saved with OK.
        frm.Load_UserGroup(Name, True)
        If frm.ShowDialog() = DialogResult.OK Then Disp_List()
        frm.Dispose()
    End Sub

    Private Sub Btnadd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnadd.Click
        Open_Group("")
    End Sub

    Private Sub Btnchg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnchg.Click
        Dim nm = Curr_Name()
        If nm <> "" Then Open_Group(nm)
    End Sub

    Private Sub DGV_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV.DoubleClick
        ' A double-click in the grid acts like the change button.
        Btnchg_Click(sender, e)
    End Sub

    Private Sub Btndel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btndel.Click
        Dim nm = Curr_Name()
        If nm = "" Then Exit Sub
        ' The 管理员 group is protected by an exact name match.
        If nm = "管理员" Then
            MessageBox.Show("不可以删除【管理员】用户组！")
            Exit Sub
        End If
        ' The count comes from the list as last loaded and is not queried again.
        If CInt(DGV.CurrentRow.Cells("员工数").Value) > 0 Then
            MessageBox.Show("用户组:" & nm & " 还有员工在使用，不可以删除！")
            Exit Sub
        End If
        If MessageBox.Show("您确认要删除用户组:" & nm & " 吗？", "提示", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub
        Try
            ' Only the group's rights rows are removed. The list reloads even if the delete
            ' failed.
            Mdl_相关函数_员工.Yg_Exec("delete from 员工新用户组 where 名称=?", nm)
        Catch ex As Exception
            MessageBox.Show("删除用户组失败！" & vbCrLf & ex.Message)
        End Try
        Disp_List()
    End Sub

    Private Sub btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose.Click
        Me.Close()
    End Sub
End Class
