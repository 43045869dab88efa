Imports System.IO
Imports System.Threading

''' <summary>
''' The serial line for a test: a socat pty pair whose one end is /dev/ttyUSB0, the program's port,
''' and the controller stand-in on the other end, driven through its standard input.
''' </summary>
Friend Module Line

    Friend Const Port As String = "/dev/ttyUSB0"
    Private ReadOnly Other As String = Path.Combine(Path.GetTempPath(), "washtime-line")
    Private Socat, Controller As Process

    Friend Sub Start()
        [Stop]()
        Socat = Process.Start("socat", "pty,link=" & Port & ",raw,echo=0 pty,link=" & Other & ",raw,echo=0")
        Assert.True(App.WaitFor(Function() File.Exists(Port) AndAlso File.Exists(Other), 10, False), "socat made no line")
        Dim Info As New ProcessStartInfo("mono", """" & Path.Combine(App.Folder, "Controller.exe") & """ " & Other) With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}
        Controller = Process.Start(Info)
    End Sub

    ''' <summary>Hands the controller one line, such as "arrive 2 90", and its answer back.</summary>
    Friend Function Send(ByVal Command As String) As String
        Controller.StandardInput.WriteLine(Command)
        Controller.StandardInput.Flush()
        Return Controller.StandardOutput.ReadLine()
    End Function

    Friend Sub [Stop]()
        For Each Running As Process In {Controller, Socat}
            If Running IsNot Nothing AndAlso Not Running.HasExited Then Running.Kill() : Running.WaitForExit()
        Next
        Controller = Nothing : Socat = Nothing
        Process.Start("rm", "-f " & Port & " " & Other).WaitForExit()
    End Sub

End Module
