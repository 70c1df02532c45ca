Imports lanrinia
Imports lanrinia.MyRunTimes
Imports lanrinia.MyYgxx

Namespace lanrinia.Tests

    ''' <summary>
    ''' Rights and login, through the functions every window and frmenter call, on a fresh copy of
    ''' the program's empty data file: a group without 系统设置 and an operator in it.
    ''' </summary>
    Public Class StaffTests
        Implements IDisposable

        Private ReadOnly Dir As String

        Public Sub New()

            TestUi.Guard()
            Dir = TestUi.Fresh_Data("staff")
            ' The group is saved the way frmYgUserGroup saves it: 查看客户 ticked, 系统设置 not.
            Using G As New frmYgUserGroup
                G.Load_UserGroup("", True)
                G.TxtName.Text = "仓管"
                G.ChkLstQx.SetItemChecked(G.ChkLstQx.Items.IndexOf("查看客户"), True)
                Assert.True(G.Save_Qx())
            End Using
            Mdl_相关函数_员工.Yg_Exec("insert into 员工信息 (工号,姓名,用户组,密码,有效) values (?,?,?,?,?)", "T01", "张三", "仓管", "abc", True)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose

            TestUi.Close_Forms()
            OC_Curr_Gh = ""
            OC_Curr_Gh_Qx = Nothing
            CNmain.Close()
        End Sub

        <Fact>
        Public Sub Rights_Come_From_The_Operators_Group()
            Assert.True(OC_Check_Ygqx("查看客户", False, "T01"))
            Assert.False(OC_Check_Ygqx("系统设置", False, "T01"))
            Assert.False(OC_Check_Ygqx("查看客户", False, "NOBODY"))
            ' After login the checks without a 工号 read the logged-in operator's group.
            Mdl_相关函数_员工.OC_Set_Curr_Gh("T01")
            Assert.True(OC_Check_Ygqx("查看客户", False, ""))
            Assert.False(OC_Check_Ygqx("系统设置", False, ""))
        End Sub

        <Fact>
        Public Sub Login_Refuses_A_Wrong_Password()
            Assert.False(Mdl_相关函数_员工.OC_Check_Yg_Pass("T01", "wrong"))
            Assert.False(Mdl_相关函数_员工.OC_Check_Yg_Pass("NOBODY", ""))
            Assert.True(Mdl_相关函数_员工.OC_Check_Yg_Pass("T01", "abc"))
        End Sub
    End Class
End Namespace
