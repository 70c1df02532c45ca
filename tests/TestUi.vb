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
