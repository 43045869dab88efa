Imports System.IO
Imports System.Net.Sockets

''' <summary>The owner's web host for a test: stubs/webhost serving a fresh copy of stubs/site.</summary>
Friend Module Host

    Friend ReadOnly Site As String = Path.Combine(Path.GetTempPath(), "washtime-site")
    Private Server As Process

    Friend Sub Start()
        ' Climbs four folders up from App.Folder to the stubs folder that holds the webhost
        ' script.
        Dim Script As String = Path.GetFullPath(Path.Combine(App.Folder, "..", "..", "..", "..", "stubs", "webhost"))
        ' The inner exec makes the script's bash take the started process's place, so Server.Id is
        ' the process that Stop signals. All of the host's output is discarded.
        Server = Process.Start(New ProcessStartInfo("bash", "-c 'exec bash " & Script & " " & Site & " > /dev/null 2>&1'") With {.UseShellExecute = False})
        ' Each address gets up to 10 seconds to accept a connection before the test fails with a
        ' message naming that address.
        For Each Address As String In {"127.0.0.2:80", "127.0.0.2:21", "127.0.0.3:21"}
            Assert.True(App.WaitFor(Function() Listens(Address), 10, False), "the web host is not up at " & Address)
        Next
    End Sub

    Private Function Listens(ByVal Address As String) As Boolean
        Try
            ' A completed connect means something listens there. A refused connect raises
            ' SocketException and reads as not listening.
            Using Client As New TcpClient(Address.Split(":"c)(0), CInt(Address.Split(":"c)(1)))
                Return True
            End Using
        Catch ex As SocketException
            Return False
        End Try
    End Function

    Friend Sub [Stop]()
        If Server Is Nothing Then Return
        ' TERM is sent through kill rather than Process.Kill, and Stop waits for both the kill
        ' command and the host to end.
        Process.Start("kill", "-TERM " & Server.Id).WaitForExit()
        Server.WaitForExit()
        Server = Nothing
        ' Waits until the ports stop answering, so the next Start's check cannot pass on a host
        ' that is still going down. The result of the wait is ignored.
        App.WaitFor(Function() Not Listens("127.0.0.2:80") AndAlso Not Listens("127.0.0.3:21"), 10, False)
    End Sub

End Module
