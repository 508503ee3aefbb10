'-------------------------------------------------------------------------------
'Form1 をその STA スレッドで動かし、Start を押した状態で全テストが共有する
'上流の Web サーバーは 127.0.0.1 の HttpListener
'-------------------------------------------------------------------------------
Public Class ProxyFixture
  ''' <summary>
  ''' The form is created on the UI thread started in the constructor, so every read or change of
  ''' its controls goes through OnForm to run on that thread.
  ''' </summary>
  Public Form As Form1
  Public ProxyAddress As String
  ''' <summary>
  ''' Each FreePort call binds port 0 on loopback, reads the port the system assigned and releases
  ''' it, so the proxy and the upstream get separate ports that were free when the fixture was
  ''' built.
  ''' </summary>
  Public ProxyPort As Integer = FreePort()
  Public UpstreamUrl As String = "http://127.0.0.1:" & FreePort() & "/"

  Public Sub New()
    ' This is set from the form's Shown event, so the constructor waits until the message loop is
    ' running before any Form.Invoke call.
    Dim shown As New ManualResetEvent(False)
    Dim ui As New Thread(Sub()
                           Form = New Form1
                           AddHandler Form.Shown, Sub() shown.Set()
                           Application.Run(Form)
                         End Sub)
    ' WinForms needs a single-threaded apartment, and the background flag lets the test process
    ' end without closing the form.
    ui.SetApartmentState(ApartmentState.STA)
    ui.IsBackground = True
    ui.Start()
    Assert.True(shown.WaitOne(30000))

    '上流は受け取った要求をそのまま答える
    Dim upstream As New HttpListener
    upstream.Prefixes.Add(UpstreamUrl)
    upstream.Start()
    ' The upstream echo answers every request with three lines: method and raw URL, content type,
    ' and body. A GET has no content type and no body, so "GET /one" is followed by two empty
    ' lines.
    Dim serve As New Thread(Sub()
                              Do
                                Dim ctx As HttpListenerContext = upstream.GetContext()
                                Dim body As String = New StreamReader(ctx.Request.InputStream).ReadToEnd()
                                Dim answer() As Byte = Encoding.UTF8.GetBytes(ctx.Request.HttpMethod & " " & ctx.Request.RawUrl & vbLf & _
                                                                              ctx.Request.ContentType & vbLf & body)
                                ctx.Response.ContentType = "text/plain"
                                ctx.Response.OutputStream.Write(answer, 0, answer.Length)
                                ctx.Response.Close()
                              Loop
                            End Sub)
    serve.IsBackground = True
    serve.Start()

    ' This reads the address the combo shows, types the fixture's port and clicks Start, so all
    ' tests share one started proxy.
    OnForm(Function()
             ProxyAddress = Form.Controls("ComboIP").Text
             Form.Controls("txtPort").Text = ProxyPort.ToString
             CType(Form.Controls("btnStart"), Button).PerformClick()
             Return Nothing
           End Function)
  End Sub

  Public Shared Function FreePort() As Integer
    Dim listener As New TcpListener(IPAddress.Loopback, 0)
    listener.Start()
    FreePort = CType(listener.LocalEndpoint, IPEndPoint).Port
    listener.Stop()
  End Function

  Public Function OnForm(Of T)(ByVal job As Func(Of T)) As T
    ' Form.Invoke returns Object, and the cast restores T; callers with nothing to return use
    ' lambdas that return Nothing.
    Return CType(Form.Invoke(job), T)
  End Function

  Public Function Log() As String
    Return OnForm(Function() Form.Controls("txtList").Text)
  End Function

  'ブラウザ役: プロキシに要求を送り（later ならボディは遅れて送る）、切断されるまで読む
  Public Function Ask(ByVal method As String, ByVal url As String, Optional ByVal body As String = "", _
                      Optional ByVal later As Boolean = False) As String
    Using client As New TcpClient(ProxyAddress, ProxyPort)
      Dim stream As NetworkStream = client.GetStream()
      stream.ReadTimeout = 30000
      Dim request() As Byte = Encoding.UTF8.GetBytes(method & " " & url & " HTTP/1.1" & vbCrLf & _
                                                     "Host: " & ProxyAddress & vbCrLf & _
                                                     "Content-Type: application/x-www-form-urlencoded" & vbCrLf & _
                                                     "Content-Length: " & body.Length & vbCrLf & vbCrLf & If(later, "", body))
      stream.Write(request, 0, request.Length)
      ' With later, the headers and the body reach the proxy in separate writes, half a second
      ' apart.
      If later Then
        Thread.Sleep(500)
        stream.Write(Encoding.UTF8.GetBytes(body), 0, body.Length)
      End If
      ' This reads until the proxy closes the connection, and the 30-second ReadTimeout turns a
      ' hang into an exception.
      Return New StreamReader(stream, Encoding.Default).ReadToEnd()
    End Using
  End Function
End Class

Public Class ProxyTests
  Implements IClassFixture(Of ProxyFixture)

  Private Proxy As ProxyFixture
  ''' <summary>
  ''' These are the status line and headers expected before the echoed upstream text.
  ''' </summary>
  Private Const OkHead As String = "HTTP/1.0 200 OK" & vbCrLf & "Content-Type: text/plain" & vbCrLf & "Connection: close" & vbCrLf & vbCrLf

  Public Sub New(ByVal fixture As ProxyFixture)
    Proxy = fixture
  End Sub

  <Fact()> Public Sub StartListensOnTypedPortOfFirstAddress()
    ' The expected combo items are the host's DNS addresses in order, with the first selected, and
    ' both the combo and Start disabled once started.
    Dim addresses() As String = Dns.GetHostEntry(Dns.GetHostName).AddressList.Select(Function(a) a.ToString).ToArray()
    Assert.Equal(addresses, Proxy.OnForm(Function() CType(Proxy.Form.Controls("ComboIP"), ComboBox).Items.Cast(Of String).ToArray()))
    Assert.Equal(0, Proxy.OnForm(Function() CType(Proxy.Form.Controls("ComboIP"), ComboBox).SelectedIndex))
    Assert.False(Proxy.OnForm(Function() Proxy.Form.Controls("ComboIP").Enabled))
    Assert.False(Proxy.OnForm(Function() Proxy.Form.Controls("btnStart").Enabled))
    Using client As New TcpClient(addresses(0), Proxy.ProxyPort)
      Assert.True(client.Connected)
      '何も送らずに切断したクライアントは、プロキシからも切断される
      client.Client.Shutdown(SocketShutdown.Send)
      client.GetStream().ReadTimeout = 10000
      Assert.Equal(0, client.GetStream().Read(New Byte(0) {}, 0, 1))
    End Using
  End Sub

  <Fact()> Public Sub GetReturnsUpstreamPageAndLogsIt()
    ' For each path, the reply must echo "GET /path", and the log must hold the full-URL request
    ' line and the reply marker.
    For Each path As String In {"one", "two/page.html"}
      Dim url As String = Proxy.UpstreamUrl & path
      Assert.Equal(OkHead & "GET /" & path & vbLf & vbLf, Proxy.Ask("GET", url))
      Assert.Contains("GET " & url & " HTTP/1.1", Proxy.Log())
      Assert.Contains("---Webブラウザへ応答（" & url & "より返送された内容)---", Proxy.Log())
    Next
  End Sub

  <Fact()> Public Sub PostForwardsDecodedFormFields()
    ' This runs once with the body sent together with the headers and once with it delayed.
    For Each later As Boolean In {False, True}
      Dim reply As String = Proxy.Ask("POST", Proxy.UpstreamUrl & "form", "a=1&b=x%20y", later)
      Assert.StartsWith(OkHead, reply)
      ' Splitting the echo on line feeds gives the request line, the content type and the raw
      ' body; parsing the body decodes %20, so field b must be "x y".
      Dim answer() As String = reply.Substring(OkHead.Length).Split(vbLf(0))
      Assert.Equal("POST /form", answer(0))
      Assert.StartsWith("application/x-www-form-urlencoded", answer(1))
      Dim fields As Specialized.NameValueCollection = HttpUtility.ParseQueryString(answer(2))
      Assert.Equal({"a", "b"}, fields.AllKeys)
      Assert.Equal("1", fields("a"))
      Assert.Equal("x y", fields("b"))
    Next
  End Sub

  <Fact()> Public Sub OtherMethodGets501()
    Dim answer As String = Proxy.Ask("PUT", Proxy.UpstreamUrl & "put", "a=1")
    Assert.StartsWith("HTTP/1.0 501", answer)
    Assert.Contains("プロキシサーバーが対応していないコマンドです。", answer)
  End Sub

  <Fact()> Public Sub UnreachableUpstreamGets500ForGetAndPost()
    'プロキシ宛てでない要求（URLに http:// がない）も 500
    For Each target As String In {"http://127.0.0.1:" & ProxyFixture.FreePort() & "/", "/"}
      For Each method As String In {"GET", "POST"}
        Dim answer As String = Proxy.Ask(method, target, "a=1")
        Assert.StartsWith("HTTP/1.0 500", answer)
        ' The error text is cut from after the body tag up to the closing tags, and it must be
        ' nonempty and appear in the log.
        Dim message As String = answer.Substring(answer.IndexOf("<body>") + 6).Replace("</body></html>", "")
        Assert.NotEmpty(message)
        Assert.Contains(message, Proxy.Log())
      Next
    Next
  End Sub

  <Fact()> Public Sub ClearEmptiesLog()
    ' This request puts something in the log first, so the empty check after Clear is meaningful.
    Proxy.Ask("GET", Proxy.UpstreamUrl & "clear")
    Assert.NotEmpty(Proxy.Log())
    Proxy.OnForm(Function()
                   CType(Proxy.Form.Controls("btnClear"), Button).PerformClick()
                   Return Nothing
                 End Function)
    Assert.Equal("", Proxy.Log())
  End Sub
End Class
