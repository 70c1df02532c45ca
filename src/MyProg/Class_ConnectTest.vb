' Tests whether an OLE DB connection can be opened within a time limit. ConnectTest copies the
' settings into fields, starts a BackgroundWorker whose DoWork handler calls ConnectDb, then
' checks the shared bConnect flag every 100 ms until it turns True or the checks run out.
' ConnectDb builds a Jet or SQLOLEDB connection string from those fields, opens and closes a
' connection, and records the outcome in bConnect.
Imports System.Threading
Imports System.ComponentModel
Imports System.Data.OleDb


Namespace MyProg
Public Class Class_ConnectTest
    ''' <summary>
    ''' Written by ConnectDb on the worker thread and read by ConnectTest's loop; cleared before
    ''' each start.
    ''' </summary>
    Private bConnect As Boolean
    Private BgWorker1 As BackgroundWorker
    Private DBType As String
    Private DBName As String
    Private DBUser As String
    Private DBPwd As String
    Private DBServer As String

    Public Sub New()
        BgWorker1 = New BackgroundWorker
    End Sub
    Public Function ConnectTest(ByVal _DBType As String, ByVal _DBName As String, ByVal _DBUser As String, ByVal _DBPwd As String, ByVal _DBServer As String, Optional ByVal varTimeout As Decimal = 2) As Boolean
        ' A new worker per call, so its DoWork event gets exactly one handler.
        BgWorker1 = New BackgroundWorker
        AddHandler BgWorker1.DoWork, AddressOf Me.BgWorker1_DoWork

        DBType = _DBType
        DBName = _DBName
        DBUser = _DBUser
        DBPwd = _DBPwd
        DBServer = _DBServer
        Try
            If DBType = "access" Then
                If DBName = "" Then
                    Return False
                End If
            ElseIf DBType = "sqlserveroledb" Then
                If DBServer = "" Then
                    Return False
                End If
            End If

            If varTimeout <= 0 Then varTimeout = 1.2D
            Dim i, iCount As Integer
            ' The loop makes one check per 100 ms, so iCount counts tenths of a second. The
            ' default 2 gives 20 checks, and a non-positive timeout becomes 1.2 and gives 12. Int
            ' truncates, so 0.05 gives 0 checks and an immediate False.
            iCount = Int(varTimeout * 10)
            bConnect = False

            BgWorker1.WorkerSupportsCancellation = True

            '启动异步执行

            BgWorker1.RunWorkerAsync()

            For i = 1 To iCount

                Thread.Sleep(100)

                If bConnect = True Then

                    BgWorker1.CancelAsync()

                    Return True

                End If

            Next i

            ' Reached after the last check. A DBType other than the two known ones builds no
            ' connection string, so it always ends here.
            BgWorker1.CancelAsync()
            Return False

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False

        End Try
    End Function

    Private Sub BgWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

        Call ConnectDb()

    End Sub

    Private Function ConnectDb() As Boolean

        Dim cnDB As OleDbConnection

        Dim sConn As String = ""
        '数据库连接语句
        If DBType = "access" Then

            sConn = String.Format("Provider=Microsoft.Jet.OLEDB.4.0;Data Source={0}", DBName)
            sConn = sConn + String.Format(";User ID=admin;Jet OLEDB:Database Password={0}", DBPwd + ";")

        ElseIf DBType = "sqlserveroledb" Then
            ' The 20-second timeout in the connection string is separate from the polling limit,
            ' and only the polling limit decides ConnectTest's result.
            sConn = "Provider=SQLOLEDB;"
            sConn = sConn & "Data Source=" & DBServer & ";"
            sConn = sConn & "User ID=" & DBUser & ";"
            sConn = sConn & "Initial Catalog=" & DBName & ";"
            sConn = sConn & "connect Timeout=20;"
            If Not DBPwd = "" Then
                sConn = sConn & "password=" & DBPwd
            End If

        End If

        If sConn = "" Then

            bConnect = False

            Return False

        End If

        Try

            cnDB = New OleDbConnection(sConn)

            cnDB.Open()

            cnDB.Close()

            bConnect = True

            Return True

        Catch ex As Exception

            bConnect = False

            ConnectDb = False

        Finally

            cnDB = Nothing

        End Try

    End Function
End Class
End Namespace
