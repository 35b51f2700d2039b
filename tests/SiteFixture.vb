''' <summary>
''' Starts run.sh on a free loopback port, waits until the page answers, and ends it with its
''' children when the tests are done.
''' </summary>
Public Class SiteFixture
    Implements IDisposable

    Public ReadOnly Root As String = AppContext.BaseDirectory
    Public ReadOnly Client As HttpClient
    Private ReadOnly site As Process

    Public Sub New()
        ' Walks up from the test binaries until a folder holds run.sh, which is then taken as the
        ' site root.
        Do Until File.Exists(Path.Combine(Root, "run.sh"))
            Root = Path.GetDirectoryName(Root)
        Loop
        ' Port 0 lets the system choose a free port. The listener is stopped so that run.sh can
        ' bind the same port.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        Dim start As New ProcessStartInfo("bash", Path.Combine(Root, "run.sh"))
        start.Environment("PORT") = port.ToString()
        site = Process.Start(start)
        Client = New HttpClient() With {.BaseAddress = New Uri("http://127.0.0.1:" & port & "/")}
        ' Polls once a second for up to 300 tries. A refused connection surfaces from Result as an
        ' AggregateException and is ignored.
        For attempt As Integer = 1 To 300
            Try
                If Client.GetAsync("RequestDetailsInfo.aspx").Result.IsSuccessStatusCode Then Return
            Catch ex As AggregateException
            End Try
            Threading.Thread.Sleep(1000)
        Next
        Dispose()
        Throw New TimeoutException("The page did not answer within 300 seconds.")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Kill(True) ends the whole process tree, not only bash.
        site.Kill(True)
        site.WaitForExit()
    End Sub
End Class
