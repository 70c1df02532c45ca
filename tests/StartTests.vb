Imports lanrinia
Imports lanrinia.MyVal

Namespace lanrinia.Tests

    ''' <summary>
    ''' The start, as Frmmain's load runs it, on copies of the shipped system and data files: both
    ''' files open, the first start's database update runs through, and the operator logs in.
    ''' </summary>
    Public Class StartTests
        Implements IDisposable

        Private ReadOnly Dir As String
        Private ReadOnly Closer As New Timer With {.Interval = 200}
        Private Boxes As Integer = 0

        Public Sub New()

            TestUi.Guard()
            Dim Exe_Dir As String = IO.Path.GetDirectoryName(GetType(Frmmain).Assembly.Location)
            Dir = IO.Path.Combine(IO.Path.GetTempPath(), "lanrinia_start_" & Guid.NewGuid.ToString("N"))
            IO.Directory.CreateDirectory(Dir)
            For Each Fn As String In New String() {"kcsys.mdb", "kcdb.mdb"}
                IO.File.Copy(IO.Path.Combine(Exe_Dir, Fn), IO.Path.Combine(Dir, Fn))
            Next
            ' An error box during the start is counted and closed, so that the test fails instead of waiting.
            AddHandler Closer.Tick, Sub()
                                        For Each f As Form In Application.OpenForms
                                            If f.Modal Then Boxes += 1 : f.Close() : Exit For
                                        Next
                                    End Sub
            Closer.Start()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose

            TestUi.Close_Forms()
            Closer.Stop()
            CNmain.Close()
            CNsys.Close()
        End Sub

        <Fact>
        Public Sub Start_Opens_The_Shipped_Files_And_The_Operator_Logs_In()
            Sys_Mdb_PathFilename = IO.Path.Combine(Dir, "kcsys.mdb")
            Assert.True(DbSys_open())
            Mdl_读系统表.read_gsxx()
            Assert.Equal("access", LOC_Str_DbType)
            LOC_Str_dbpath = Dir
            Assert.True(DbMain_open())
            Mdl_读系统表.Read_sysinfo()
            ' The shipped files ask for the update once; it runs through and is not asked again.
            Assert.True(MyProg.Mdl_公共子程序.Check_DbUpdate_Flag())
            Mdl_软件更新.DbUpdate_Main()
            Mdl_软件更新.DbUpdate_Sys()
            Assert.False(MyProg.Mdl_公共子程序.Check_DbUpdate_Flag())
            Assert.Equal(0, Boxes)

            Assert.True(MyYgxx.Mdl_相关函数_员工.OC_Check_Yg_Pass("0001", ""))
            MyYgxx.Mdl_相关函数_员工.OC_Set_Curr_Gh("0001")
            Mdl_填充.SysVal_read("")
            Assert.Equal("0001", OC_Curr_Gh)
            Assert.True(MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("系统设置", False, ""))
            Assert.Contains("主仓库", SysVal_Ck_Info)
        End Sub
    End Class
End Namespace
