Imports lanrinia.MyYgxx

''' <summary>
''' 用户组权限: one user group (权限组) and the rights it holds, one 员工新用户组 row a right.
''' Load_UserGroup(name, False) ticks every right but the limiting ones, as the 管理员 group gets.
''' </summary>
Public Class frmYgUserGroup
    Private Old_Name As String = ""

    Public Sub New()
        InitializeComponent()
        ChkLstQx.Items.AddRange(Mdl_相关函数_员工.Get_ALL_Qx_List())
    End Sub

    ''' <summary>
    ''' Shows the group; with Read_Qx_Flag its saved rights are ticked, else every right except
    ''' Ygqx_Limit_List.
    ''' </summary>
    Public Sub Load_UserGroup(ByVal Name As String, ByVal Read_Qx_Flag As Boolean)
        Old_Name = Name
        TxtName.Text = Name
        Dim Qx() As String = Nothing
        If Read_Qx_Flag Then Qx = Mdl_相关函数_员工.Get_QX_From_usergroupName(Name)
        For i = 0 To ChkLstQx.Items.Count - 1
            Dim s = ChkLstQx.Items(i).ToString
            ChkLstQx.SetItemChecked(i, If(Read_Qx_Flag, Check_arr_samp_strval(Qx, s), Not Mdl_相关函数_员工.Ygqx_Limit_List.Contains(s)))
        Next
        ' A right that is saved but no longer listed stays with the group.
        If Qx IsNot Nothing Then
            For Each s In Qx
                If s <> "" AndAlso Not ChkLstQx.Items.Contains(s) Then ChkLstQx.SetItemChecked(ChkLstQx.Items.Add(s), True)
            Next
        End If
    End Sub

    ''' <summary>Saves the ticked rights under the group's name; a renamed group keeps its operators.</summary>
    Public Function Save_Qx() As Boolean
        Dim Name = TxtName.Text.Trim
        If Name = "" Then
            MessageBox.Show("请先录入用户组名称！")
            Return False
        End If
        Try
            If Name <> Old_Name Then
                If Mdl_相关函数_员工.Yg_Query("select 名称 from 员工新用户组 where 名称=?", Name).Rows.Count > 0 Then
                    MessageBox.Show("用户组:" & Name & " 已存在！")
                    Return False
                End If
                If Old_Name <> "" Then
                    Mdl_相关函数_员工.Yg_Exec("update 员工信息 set 用户组=? where 用户组=?", Name, Old_Name)
                    Mdl_相关函数_员工.Yg_Exec("delete from 员工新用户组 where 名称=?", Old_Name)
                End If
            End If
            Mdl_相关函数_员工.Yg_Exec("delete from 员工新用户组 where 名称=?", Name)
            For Each o As Object In ChkLstQx.CheckedItems
                Mdl_相关函数_员工.Yg_Exec("insert into 员工新用户组 (名称,权限) values (?,?)", Name, o.ToString)
            Next
            Old_Name = Name
            Return True
        Catch ex As Exception
            MessageBox.Show("保存用户组权限失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    Private Sub Set_All(ByVal v As Boolean)
        For i = 0 To ChkLstQx.Items.Count - 1
            ChkLstQx.SetItemChecked(i, v)
        Next
    End Sub

    Private Sub BtnSelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelAll.Click
        Set_All(True)
    End Sub

    Private Sub BtnSelNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelNone.Click
        Set_All(False)
    End Sub

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        If Save_Qx() Then Me.DialogResult = DialogResult.OK
    End Sub
End Class
