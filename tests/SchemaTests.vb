Imports lanrinia
Imports lanrinia.MyRunTimes
Imports lanrinia.MyYgxx
Imports lanrinia.MyDJBH

Namespace lanrinia.Tests

    ''' <summary>
    ''' The rows the shipped data file brings: the administrator one logs in with, and a numbering
    ''' rule for each document type, read through the program's own login and numbering code.
    ''' </summary>
    Public Class SchemaTests
        Implements IDisposable

        ''' <summary>
        ''' A folder of its own, named with a fresh GUID, holding the copy of the data file.
        ''' </summary>
        Private ReadOnly Dir As String

        Public Sub New()

            TestUi.Guard()
            ' The shipped kcdb.mdb is taken from the folder of the assembly holding MyDB and
            ' copied. The tests write to the copy only, for example the numbering calls below.
            Dim Exe_Dir As String = IO.Path.GetDirectoryName(GetType(MyDB).Assembly.Location)
            Dir = IO.Path.Combine(IO.Path.GetTempPath(), "lanrinia_schema_" & Guid.NewGuid.ToString("N"))
            IO.Directory.CreateDirectory(Dir)
            IO.File.Copy(IO.Path.Combine(Exe_Dir, "kcdb.mdb"), IO.Path.Combine(Dir, "kcdb.mdb"))
            ' The database type is set before OpenDb, and the Access file is opened with the
            ' program's Mdb_Pass.
            LOC_Str_DbType = "access"
            CNmain.OpenDb("access", IO.Path.Combine(Dir, "kcdb.mdb"), "", Mdb_Pass, "")
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose

            TestUi.Close_Forms()
            CNmain.Close()
        End Sub

        <Fact>
        Public Sub Administrator_Logs_In_With_Empty_Password_And_Holds_Rights_But_Not_Limits()
            ' Only the empty password is accepted for 0001. The admin holds the settings and save
            ' rights but not 禁看所有单价金额, which hides prices instead of granting anything.
            Assert.True(Mdl_相关函数_员工.OC_Check_Yg_Pass("0001", ""))
            Assert.False(Mdl_相关函数_员工.OC_Check_Yg_Pass("0001", "x"))
            Assert.True(Mdl_相关函数_员工.OC_Check_Ygqx("系统设置", False, "0001"))
            Assert.True(Mdl_相关函数_员工.OC_Check_Ygqx("采购订单_存为正式单", False, "0001"))
            Assert.False(Mdl_相关函数_员工.OC_Check_Ygqx("禁看所有单价金额", False, "0001"))
        End Sub

        <Fact>
        Public Sub Each_Document_Type_Gets_Its_Own_Running_Number()
            ' Each call with True moves the 采购订单 counter on, so the second call gives 000002.
            ' Other types keep their own prefix and count, and an unknown type gives an empty
            ' string.
            Assert.Equal("CD000001", GetORSet_New_Djbh("采购订单", True))
            Assert.Equal("CD000002", GetORSet_New_Djbh("采购订单", True))
            Assert.Equal("JR000001", GetORSet_New_Djbh("借入", False))
            Assert.Equal("", GetORSet_New_Djbh("没有的单据", False))
        End Sub
    End Class
End Namespace
