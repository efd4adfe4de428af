''' <summary>Starts the server stand-in (stubs/Server) on a loopback port with a data-center root of its own.</summary>
Public Class ServerFixture
    Implements IDisposable

    Public ReadOnly Url As String
    Public ReadOnly Root As String = IO.Path.Combine(IO.Path.GetTempPath(), "brm-server-" & Guid.NewGuid().ToString("N"))
    ReadOnly Proc As Process

    Public Sub New()
        Dim L As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        L.Start()
        Dim Port As Integer = CType(L.LocalEndpoint, Net.IPEndPoint).Port
        L.Stop()
        Url = "http://127.0.0.1:" & Port & "/"
        Dim Exe As String = IO.Path.GetFullPath(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(ServerFixture).Assembly.Location), "..", "..", "..", "stubs", "Server", "bin", "Release", "Server.exe"))
        Proc = Process.Start(New ProcessStartInfo("mono", """" & Exe & """ " & Port & " """ & Root & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Proc.StandardOutput.ReadLine()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Proc.HasExited Then Proc.Kill()
        Proc.WaitForExit()
    End Sub
End Class
