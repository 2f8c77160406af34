'启动 DDNS 服务替身 (stubs/DdnsService), 记录文件每次新建, http_proxy 指向它
Public Class DdnsServiceFixture
  Implements IDisposable

  ''' <summary>
  ''' The file name carries a new GUID, so each fixture starts without a record file; the stub
  ''' creates it on the first accepted update, and Dispose deletes it.
  ''' </summary>
  Public ReadOnly RecordFile As String = Path.Combine(Path.GetTempPath(), "ddns-records-" & Guid.NewGuid().ToString() & ".txt")
  Private ReadOnly service As Process

  Public Sub New()
    Dim port As Integer = FreePort()
    service = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DdnsService.exe") & """ " & port & " """ & RecordFile & """") With {.UseShellExecute = False})
    ' Polls about every 100 ms, up to 100 times (roughly 10 seconds), until the stub accepts a TCP
    ' connection; after the last try the constructor goes on without an error.
    For tries As Integer = 1 To 100
      Try
        Using client As New TcpClient("127.0.0.1", port)
        End Using
        Exit For
      Catch ex As SocketException
        Threading.Thread.Sleep(100)
      End Try
    Next
    ' Set for this process only, and only after the stub answers, so requests that go through the
    ' proxy reach the stub for both host names.
    Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:" & port & "/")
  End Sub

  Public Shared Function FreePort() As Integer
    ' Port 0 lets the system choose an unused port; the listener is stopped so that the caller can
    ' bind the number.
    Dim listener As New TcpListener(IPAddress.Loopback, 0)
    listener.Start()
    FreePort = CType(listener.LocalEndpoint, IPEndPoint).Port
    listener.Stop()
  End Function

  Public Sub Dispose() Implements IDisposable.Dispose
    service.Kill()
    File.Delete(RecordFile)
  End Sub
End Class
