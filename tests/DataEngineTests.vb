Imports System.IO

' The data engine as MyDB drives it: the Jet / T-SQL that the program sends, run over the SQLite files.
Public Class DataEngineTests
    Implements IDisposable

    ''' <summary>
    ''' The GUID gives each test object its own file.
    ''' </summary>
    Private ReadOnly Fn As String = Path.Combine(Path.GetTempPath(), "engine_" & Guid.NewGuid().ToString("N") & ".mdb")
    Private ReadOnly Db As New MyDB

    Public Sub New()

        File.Create(Fn).Close()   ' an empty file is an empty SQLite database
        ' Forward slashes in the path are turned into backslashes before the file is opened as
        ' type access.
        Db.OpenDb("access", Fn.Replace("/", "\"), "", "", "")
        ' Jet column types (autoincrement, yesno, currency, long) are used. The first test checks
        ' that they come back as Date, Boolean, Decimal and Integer.
        Db.RunSql("create table [单据] (id  autoincrement(1,1) primary key, 编号 nvarchar(255) NULL, 日期 datetime, 作废 yesno, 金额 currency, 数量 numeric(20,6), 行数 long)")
        Db.RunSql("insert into [单据] (编号,日期,作废,金额,数量,行数) values ('A1',###2024-01-05 10:00:00###,False,12.34,5,1)")
        ' A2's 数量 is Null, which the ISNULL and iif tests rely on. A2 is also dated later than A1.
        Db.RunSql("insert into [单据] (编号,日期,作废,金额,数量,行数) values ('A2',###2024-02-01 00:00:00###,True,1.1,Null,2)")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose

        Db.Close()
        File.Delete(Fn)
    End Sub

    ''' <summary>
    ''' Runs a select and returns the first table of the DataSet it fills.
    ''' </summary>
    Private Function Rows(ByVal sql As String) As DataTable
        Dim ds As DataSet = Nothing
        Db.RunSql(sql, ds)
        Return ds.Tables(0)
    End Function

    <Fact>
    Public Sub Reader_TypesValuesAsTheAccessColumnsDeclareThem()
        Dim rd As IDataReader = Nothing
        Db.RunSql("select * from [单据] where 编号='A1'", rd)
        Assert.True(rd.Read())
        Assert.Equal(New Date(2024, 1, 5, 10, 0, 0), rd("日期"))
        Assert.Equal(False, rd("作废"))
        Assert.Equal(12.34D, rd("金额"))
        Assert.Equal(1, rd("行数"))
        Assert.Equal(1, rd("id"))   ' the autoincrement column numbers the rows
        rd.Close()
        ' 12.34 + 1.1 = 13.44 exactly, which a Decimal comparison can only pass without
        ' floating-point rounding.
        Assert.Equal(13.44D, Db.GetOneData("select sum(金额) from 单据"))   ' a sum of money is an exact Decimal
    End Sub

    <Fact>
    Public Sub JetSql_DatesTopYesNoAndDivisionKeepAccessMeaning()
        ' The range ends at 23:59:59 on 31 January, so only A1 (5 January) is inside it. Top 1 by
        ' date descending then picks A2 (1 February).
        Assert.Equal("A1", Db.GetOneData("select 编号 from 单据 where 日期 between ###2024-01-01### and ###2024-01-31 23:59:59###"))
        Assert.Equal("A2", Db.GetOneData("select top 1 编号 from 单据 order by 日期 desc"))
        Assert.Equal("A2", Db.GetOneData("select 编号 from 单据 where 作废=true"))
        ' 5 / 2 must give 2.5, not the whole number 2.
        Assert.Equal(2.5D, CDec(Db.GetOneData("select 数量/2 from 单据 where 编号='A1'")))
        ' After the Jet form "delete *" removes A2, one row remains.
        Db.RunSql("delete * from 单据 where 编号='A2'")
        Assert.Equal(1, CInt(Db.GetOneData("select count(*) from 单据")))
    End Sub

    <Fact>
    Public Sub JetSql_IsNullIifAndBracketedUnionMembers()
        ' Rows are ordered by 编号, so row 1 is A2. Its Null quantity gives 0 with both the
        ' one-argument ISNULL inside iif and the two-argument ISNULL, while A1 gives 5.
        Dim t As DataTable = Rows("select 编号, iif(ISNULL(数量), 0 ,数量) as a, ISNULL(数量,0) as b from 单据 order by 编号")
        Assert.Equal(0, CInt(t.Rows(1)("a")))
        Assert.Equal(0, CInt(t.Rows(1)("b")))
        Assert.Equal(5, CInt(t.Rows(0)("a")))
        ' The same A1 row is united twice, each member in brackets. Union all keeps both, so 5 + 5
        ' = 10.
        t = Rows("select sum(数量) as s from (select  *  from    (select 数量 from 单据 where 编号='A1') union all   (select 数量 from 单据 where 编号='A1') )")
        Assert.Equal(10, CInt(t.Rows(0)("s")))
    End Sub

    <Fact>
    Public Sub Transaction_RolledBackLeavesNothingAndCommitKeeps()
        ' The rolled-back insert leaves the two setup rows, and the committed one makes 3.
        Db.BeginTransaction()
        Db.RunSql("insert into 单据 (编号) values ('B1')")
        Db.Rollback()
        Assert.Equal(2, CInt(Db.GetOneData("select count(*) from 单据")))
        Db.BeginTransaction()
        Db.RunSql("insert into 单据 (编号) values ('B2')")
        Db.Commit()
        Assert.Equal(3, CInt(Db.GetOneData("select count(*) from 单据")))
    End Sub

    <Fact>
    Public Sub SqlServerType_ReachesItsCatalogFileWithTSql()
        Dim cat As String = "engine_" & Guid.NewGuid().ToString("N")
        ' The catalog is a copy of the test file placed next to the test assembly as name.mdf.
        ' Finally deletes the copy even when the assertion fails.
        Dim catFn As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, cat & ".mdf")
        File.Copy(Fn, catFn)
        Dim sql As New MyDB
        Try
            sql.OpenDb("sqlserver", cat, "sa", "", "localhost")
            ' T-SQL ISNULL, the ### date and the True literal together must pick A2, whose Null
            ' quantity gives 0.
            Assert.Equal(0, CInt(sql.GetOneData("select ISNULL(数量,0) from 单据 where 编号='A2' and 日期=###2024-02-01 00:00:00### and 作废=True")))
        Finally
            sql.Close()
            File.Delete(catFn)
        End Try
    End Sub

    <Fact>
    Public Sub SqlServerType_KeepsTheWordsTrueAndFalseInsideText()
        Dim cat As String = "engine_" & Guid.NewGuid().ToString("N")
        Dim catFn As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, cat & ".mdf")
        File.Copy(Fn, catFn)
        Dim sql As New MyDB
        Try
            sql.OpenDb("sqlserver", cat, "sa", "", "localhost")
            ' The words True and False inside quotes must be stored and matched unchanged, while
            ' the bare False is read as the boolean value.
            sql.RunSql("insert into [单据] (编号,作废) values ('True or False',False)")
            Assert.Equal("True or False", sql.GetOneData("select 编号 from 单据 where 作废=False and 编号 like 'True%'"))
        Finally
            sql.Close()
            File.Delete(catFn)
        End Try
    End Sub
End Class
