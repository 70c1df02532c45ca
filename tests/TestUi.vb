Namespace lanrinia.Tests

    ''' <summary>
    ''' What every test class shares: the windows a class leaves open are closed when it ends, and a
    ''' dialog still waiting after some seconds is closed, so that a test fails instead of hanging.
    ''' </summary>
    Public Module TestUi
        Private Watch As Threading.Timer
        Private ReadOnly Waiting As New Dictionary(Of Form, Date)

        Public Sub Guard()
            If Watch Is Nothing Then Watch = New Threading.Timer(AddressOf Close_Stuck, Nothing, 1000, 1000)
        End Sub

        Private Sub Close_Stuck(ByVal state As Object)
            Try
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray
                    If Not f.Modal OrElse Not f.IsHandleCreated Then Continue For
                    SyncLock Waiting
                        If Not Waiting.ContainsKey(f) Then Waiting(f) = Now : Continue For
                        If (Now - Waiting(f)).TotalSeconds < 8 Then Continue For
                        Waiting.Remove(f)
                    End SyncLock
                    f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                Next
            Catch
            End Try
        End Sub

        ''' <summary>
        ''' A fresh folder holding a copy of the program's empty data file, opened as the main database.
        ''' </summary>
        Public Function Fresh_Data(ByVal Tag As String) As String
            Dim Dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "lanrinia_" & Tag & "_" & Guid.NewGuid.ToString("N"))
            IO.Directory.CreateDirectory(Dir)
            IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "kcdb_emp.mdb"), IO.Path.Combine(Dir, "kcdb.mdb"))
            LOC_Str_DbType = "access"
            CNmain.OpenDb("access", IO.Path.Combine(Dir, "kcdb.mdb"), "", MyRunTimes.Mdb_Pass, "")
            Return Dir
        End Function

        Public Sub Close_Forms()
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray
                If TypeOf f Is Frmmain Then Continue For
                Try
                    f.Close()
                    f.Dispose()
                Catch
                End Try
            Next
        End Sub
    End Module
End Namespace
