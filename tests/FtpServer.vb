Imports System.IO
Imports System.Net
Imports System.Net.Sockets

' A real FTP server on loopback (Debian's python3-pyftpdlib), on a free port, serving a folder of its own.
Public Class FtpServer
    Implements IDisposable

    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "niftyftp-server-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Port As Integer
    Private ReadOnly server As Process

    Public Sub New()
        Directory.CreateDirectory(Root)
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        server = Process.Start(New ProcessStartInfo("/usr/bin/python3",
            String.Format("-m pyftpdlib -i 127.0.0.1 -p {0} -w -d {1} -u user -P secret", Port, Root)) With {
            .UseShellExecute = False, .RedirectStandardError = True})
        ' its log of every command is drained, so that a full pipe never stops the server
        server.BeginErrorReadLine()
        Assert.True(WaitFor(Function() Answers(), 20), "the FTP server did not start")
    End Sub

    Private Function Answers() As Boolean
        Try
            Using client As New TcpClient("127.0.0.1", Port)
                Return True
            End Using
        Catch ex As SocketException
            Return False
        End Try
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Kill()
    End Sub
End Class
