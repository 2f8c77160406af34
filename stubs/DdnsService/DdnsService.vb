'替身 (stand-in): DDNS 服务, 代替 ip.ddns-service.example 与 dvr.ddns-service.example。
'程序把它当作 HTTP 代理 (http_proxy) 使用, 两个主机名都在本机同一端口上应答:
'  /ip/   应答请求来源的地址
'  /ddns/ ?u=用户&ip=IP[&pw=密码] 把 用户 -> IP (及首次使用的密码) 记入记录文件, 应答 "Update ok!!"
'用法: mono DdnsService.exe 端口 记录文件
Module DdnsService

  Sub Main(ByVal args As String())
    Dim listener As New HttpListener
    listener.Prefixes.Add("http://*:" & args(0) & "/")
    listener.Start()
    Do
      Dim context As HttpListenerContext = listener.GetContext()
      Dim body As String
      Select Case context.Request.Url.AbsolutePath
        Case "/ip/"
          body = context.Request.RemoteEndPoint.Address.ToString()
        Case "/ddns/"
          body = Update(args(1), context.Request.QueryString)
        Case Else
          context.Response.StatusCode = 404
          body = "Not found"
      End Select
      Dim bytes As Byte() = Encoding.UTF8.GetBytes(body)
      context.Response.OutputStream.Write(bytes, 0, bytes.Length)
      context.Response.Close()
    Loop
  End Sub

  '记录文件每行: 用户 Tab IP Tab 密码
  Function Update(ByVal recordFile As String, ByVal query As NameValueCollection) As String
    Dim user As String = query("u")
    Dim password As String = If(query("pw"), "")
    Dim address As IPAddress = Nothing
    If String.IsNullOrEmpty(user) Then Return "Username is empty"
    If Not IPAddress.TryParse(query("ip"), address) OrElse address.AddressFamily <> AddressFamily.InterNetwork Then Return "Bad ip"
    Dim records As New Dictionary(Of String, String())
    If File.Exists(recordFile) Then
      For Each line As String In File.ReadAllLines(recordFile)
        Dim fields As String() = line.Split(ControlChars.Tab)
        records(fields(0)) = fields
      Next
    End If
    If records.ContainsKey(user) AndAlso records(user)(2) <> password Then Return "Bad password"
    records(user) = {user, address.ToString(), password}
    File.WriteAllLines(recordFile, records.Values.Select(Function(fields) String.Join(ControlChars.Tab, fields)))
    Return "Update ok!!"
  End Function
End Module
