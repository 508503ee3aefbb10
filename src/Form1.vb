Imports System.Text
Imports System.Net.Sockets
Imports System.IO
Imports System.Net
Imports Microsoft.Win32

''' <summary>
''' Acts as an HTTP proxy for browsers. It accepts connections on a chosen local address and port,
''' gathers each request, fetches the target through WebClient, sends one response and then closes
''' that connection.
''' </summary>
Public Class Form1

  ' ソケット関連 ---------------------------
  '接続しているクライアント情報
  Private ClientAccesses As ArrayList

  ''' <summary>
  ''' IPv4 TCP listener, bound once in Accept. The start button is disabled afterward because the
  ''' socket cannot be bound a second time.
  ''' </summary>
  Private SocketListener As New Socket(AddressFamily.InterNetwork, _
                                        SocketType.Stream, ProtocolType.Tcp)

  ''' <summary>
  ''' Last-activity time per client, kept index for index with ClientAccesses. CallbackAccept,
  ''' TimeSet and RemoveUser keep that pairing, and Timer1_Tick relies on it.
  ''' </summary>
  Private Time_ClientAccesses(0) As Date

  '画面に表示するためのデータバッファ
  Private DispDataBuf As String

  ''' <summary>
  ''' Parameterless delegate handed to Me.Invoke so that AppOutputData runs on the UI thread.
  ''' </summary>
  Delegate Sub AsyncServerDelegate()

  Public Sub New()
    MyBase.New()
    InitializeComponent()
  End Sub

  <STAThread()> Public Shared Sub Main()
    Application.Run(My.Forms.Form1)
  End Sub

  Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim oIP As System.Net.IPAddress
    Dim iDNS As IPHostEntry = Dns.GetHostEntry(Dns.GetHostName)
    Dim iLoop As Integer
    '自 PCにバインドされている関連する IP address情報が配列で設定されるので
    'コンボボックスに入れる
    For iLoop = 0 To UBound(iDNS.AddressList)
      ' Addresses are listed in AddressList order, so the selected index picks the same address
      ' again when Accept queries the host entry.
      oIP = iDNS.AddressList(iLoop)
      ComboIP.Items.Add(oIP.ToString)
    Next
    'コンボボックスの初期表示IPは先頭のデバイスに指定
    ComboIP.SelectedIndex = 0
  End Sub

  ''' <summary>
  ''' Installs an empty global proxy so WebClient requests go straight to their targets. Val reads
  ''' the port, and non-numeric text gives 0.
  ''' </summary>
  Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
    'プロキシーの設定を初期化
    Net.GlobalProxySelection.Select = System.Net.GlobalProxySelection.GetEmptyWebProxy()
    'ポート番号
    _PortNumber = Val(txtPort.Text)
    '使用するＮＩＣの指定
    _NICNo = ComboIP.SelectedIndex

    _StartService()

    btnStart.Enabled = False
    ComboIP.Enabled = False
  End Sub

  Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
    txtList.Text = ""
  End Sub

  '-------------------------------------------------------------------------------
  'データ受信時の処理
  '-------------------------------------------------------------------------------
  Private Sub AppCallbackReceive(ByVal state As StateObject, ByVal bytesRead As Integer)

    Dim iStartPos As Integer
    Dim iLengthPos As Integer
    Dim iBodyLength As Integer

    Dim send_buf() As Byte

    'クライアントからの要求受付
    Dim SocketHandler As Socket = state.workSocket

    ' Received bytes are decoded with the default code page and appended, so one request may be
    ' assembled over several receive callbacks.
    state.sb.Append(System.Text.Encoding.Default.GetString(state.buffer, 0, bytesRead))
    ' InStr is 1-based and returns 0 until the blank line that ends the headers has arrived.
    iStartPos = InStr(state.sb.ToString, vbCrLf & vbCrLf)
    'ボディはヘッダのContent-Lengthの分まで受信してから処理する
    iLengthPos = InStr(1, state.sb.ToString, vbCrLf & "Content-Length:", CompareMethod.Text)
    ' Only a Content-Length found before the header end counts. Without one, the body length stays
    ' 0 and headers alone complete the request.
    If iLengthPos > 0 AndAlso iLengthPos < iStartPos Then
      ' Adding 17 skips CRLF (2 characters) plus "Content-Length:" (15 characters). Val then skips
      ' spaces and reads the digits, so ": 42" gives 42.
      iBodyLength = Val(Mid(state.sb.ToString, iLengthPos + 17))
    End If
    ' Complete once the headers have ended and the bytes after the blank line (iStartPos + 4 skips
    ' CRLFCRLF) reach the announced length. For example, Content-Length 42 with 30 body bytes
    ' waits for another receive.
    If iStartPos > 0 AndAlso _
       System.Text.Encoding.Default.GetByteCount(Mid(state.sb.ToString, iStartPos + 4)) >= iBodyLength Then
      send_buf = GetSendData(state.sb.ToString, state.web_client)
      _SendOne(SocketHandler, send_buf)
      ' The text is cleared after replying. The connection itself is closed when CallbackSend sees
      ' the send finish.
      state.sb.Remove(0, state.sb.Length)
    Else
      'データの終わりまでバッファに詰め込む
      SocketHandler.BeginReceive(state.buffer, 0, _buffer_size, SocketFlags.None, AddressOf CallbackReceive, state)
    End If

  End Sub

  Private Function GetSendData(ByVal strBuf As String, ByVal web_cli As WebClient) As Byte()
    Dim sReturn() As Byte
    Dim iStartPos As Integer
    Dim sPostBody As String

    _OutputData("---Webブラウザから受信した要求---" & vbCrLf & _
                 strBuf)

    'Processing of Request Command
    iStartPos = InStr(strBuf, " ")
    ' The method is the text before the first space, trimmed and upper-cased, so "get" becomes
    ' "GET".
    Dim sCommand As String = UCase(Trim(Mid(strBuf, 1, iStartPos - 1)))

    'Processing of Request URL 
    iStartPos = InStr(strBuf, "http://")
    Dim sURL As String = ""
    If iStartPos > 0 Then
      sURL = Mid(strBuf, iStartPos, InStr(iStartPos, strBuf, " ") - iStartPos)
    End If

    ' GET and POST are forwarded upstream, and any other method gets a fixed 501 reply.
    Select Case sCommand
      Case "GET"
        Try
          sReturn = web_cli.DownloadData(sURL)
          ' A successful download gets a 200 header. On failure, the reply is a 500 whose page
          ' body is the exception message.
          sReturn = AddOkHeader(sReturn, web_cli)
          _OutputData("---Webブラウザへ応答（" & sURL & "より返送された内容)---")
        Catch ex As Exception
          _OutputData(ex.Message & vbCrLf)
          sReturn = System.Text.Encoding.Default.GetBytes( _
              "HTTP/1.0 500" & vbCrLf & _
              "Connection: close" & vbCrLf & vbCrLf & _
              "<html><body>" & ex.Message & "</body></html>")
        End Try

      Case "POST"
        Dim iPostVariableEnd As Integer

        'リクエストデータの"属性名1=値1&属性名2=値2&・・・"の形を想定
        Dim myPostData As New System.Collections.Specialized.NameValueCollection

        'ヘッダ部とPOSTの属性部を分割
        iStartPos = InStr(strBuf, vbCrLf & vbCrLf)
        If iStartPos > 0 Then
          ' Adding 4 skips the CRLFCRLF separator, leaving only the body.
          sPostBody = Mid(strBuf, iStartPos + 4)

          '最初の"="サインの位置を検索
          iPostVariableEnd = InStr(sPostBody, "=")

          ' Splits "name=value&name=value" pairs. For example, "a=1&b=x%20y" adds a → "1" and b →
          ' "x y". Values are URL-decoded but names are not.
          Do While iPostVariableEnd > 0
            If InStr(sPostBody, "&") > 0 Then
              'Key:第一引数 Value:第二引数を２連のポスト引数に追加
              myPostData.Add(Mid(sPostBody, 1, iPostVariableEnd - 1), _
                                    System.Web.HttpUtility.UrlDecode(Mid(sPostBody, iPostVariableEnd + 1, _
                                    InStr(sPostBody, "&") - iPostVariableEnd - 1)))
              ' Drops the consumed pair and its "&" so the next InStr finds the following pair.
              sPostBody = Mid(sPostBody, InStr(sPostBody, "&") + 1)
              iPostVariableEnd = InStr(sPostBody, "=")
            Else
              'Key:第一引数 Value:第二引数を２連のポスト引数に追加して終了
              myPostData.Add(Mid(sPostBody, 1, iPostVariableEnd - 1), _
                             System.Web.HttpUtility.UrlDecode(Mid(sPostBody, iPostVariableEnd + 1)))
              ' The last pair has no "&" after it, so setting 0 ends the loop.
              iPostVariableEnd = 0
            End If
          Loop


          Try
            ' WebClient sends the collection form-encoded as a POST to the URL and returns the
            ' response body.
            sReturn = web_cli.UploadValues(sURL, "POST", myPostData)
          Catch ex As Exception
            _OutputData(ex.Message & vbCrLf)
            sReturn = System.Text.Encoding.Default.GetBytes( _
                      "HTTP/1.0 500" & vbCrLf & _
                      "Connection: close" & vbCrLf & vbCrLf & _
                      "<html><body>" & ex.Message & "</body></html>")
            ' Exit Select skips AddOkHeader, so the 500 text goes out as the whole response.
            Exit Select
          End Try

        Else
          Try
            ' With no header end, the URL is fetched as a plain download instead of posting.
            sReturn = web_cli.DownloadData(sURL)
          Catch ex As Exception
            _OutputData(ex.Message & vbCrLf)
            sReturn = System.Text.Encoding.Default.GetBytes( _
                      "HTTP/1.0 500" & vbCrLf & _
                      "Connection: close" & vbCrLf & vbCrLf & _
                      "<html><body>" & ex.Message & "</body></html>")
            Exit Select
          End Try

        End If

        sReturn = AddOkHeader(sReturn, web_cli)
        _OutputData("---Webブラウザへ応答（" & sURL & "より返送された内容)---")

      Case Else
        sReturn = System.Text.Encoding.Default.GetBytes("HTTP/1.0 501" & vbCrLf & _
                                "Connection: close" & vbCrLf & vbCrLf & _
                                "<html><body>プロキシサーバーが対応していないコマンドです。</body></html>")

    End Select

    Return sReturn

  End Function

  '-------------------------------------------------------------------------------
  '上流から返送された内容の前に、ブラウザへの応答行とヘッダを付ける
  '-------------------------------------------------------------------------------
  Private Function AddOkHeader(ByVal body() As Byte, ByVal web_cli As WebClient) As Byte()
    ' Prepends a 200 status line, the upstream Content-Type and "Connection: close" to the body.
    ' Concat joins the byte arrays, so binary bodies pass through unchanged. It reads
    ' web_cli.ResponseHeaders, so it needs a completed WebClient request.
    Return System.Text.Encoding.Default.GetBytes("HTTP/1.0 200 OK" & vbCrLf & _
           "Content-Type: " & web_cli.ResponseHeaders("Content-Type") & vbCrLf & _
           "Connection: close" & vbCrLf & vbCrLf).Concat(body).ToArray()
  End Function

  '-------------------------------------------------------------------------------
  'データ送信成功時の処理
  '-------------------------------------------------------------------------------
  Private Sub AppCallbackSend(ByVal SocketHandler As Socket)
    ' Each connection carries one exchange. Once the response is sent, the client is removed and
    ' its socket closed.
    _DisconnectionUser(SocketHandler)
  End Sub

  '-------------------------------------------------------------------------------
  'デリゲート経由のデータ出力処理
  '-------------------------------------------------------------------------------
  Private Sub AppOutputData()
    '画面にデータ出力
    ' MEMOリターンコードを
    '          vbCrLf -> System.Environment.NewLine
    ' に変更すると分かり易いかもしれません
    txtList.Text = txtList.Text & DispDataBuf
    '自分に出力
    System.Diagnostics.Debug.Write(vbCrLf & DispDataBuf)
  End Sub

  '-------------------------------------------------------------------------------
  'Accept成功時の処理
  '-------------------------------------------------------------------------------
  Private Sub AppCallbackAccept(ByVal SocketHandler As Socket)
    'ここでソケット1本分の通信が確立されているので
    '初期通信となるデータ送受信を行う 
  End Sub

  '-------------------------------------------------------------------------------
  'ユーザ切断時の処理
  '-------------------------------------------------------------------------------
  Private Sub AppDisconnectionUser(ByVal SocketHandler As Socket)
    'SocketHanlerは切断したユーザのソケット情報
  End Sub

  '-------------------------------------------------------------------------------
  'データを表示する処理
  '-------------------------------------------------------------------------------
  Private Sub _OutputData(ByVal strDisp As String)
    ' The lock serializes callers from socket threads so DispDataBuf is not overwritten before it
    ' is shown. Invoke waits until the UI thread has appended it.
    SyncLock Me
      DispDataBuf = strDisp
      Me.Invoke(New AsyncServerDelegate(AddressOf AppOutputData))
    End SyncLock
  End Sub

  '-------------------------------------------------------------------------------
  '実行
  '-------------------------------------------------------------------------------
  Private Sub _StartService()
    'タイマーの設定
    Timer1.Interval = _TimeOutCheckInterval
    ' With the default cNoCheck the timer stays off, and no idle handling runs.
    If _TimeOutCheckType <> cNoCheck Then
      Timer1.Enabled = True
    End If
    Accept()
  End Sub

  '-------------------------------------------------------------------------------
  'データ受信時コールバック
  '-------------------------------------------------------------------------------
  Private Sub CallbackReceive(ByVal ar As System.IAsyncResult)
    ' If EndReceive throws, the length stays 0, so a failed receive is handled like a closed
    ' connection.
    Dim length As Integer = 0
    'オブジェクトの代入
    Dim state As StateObject = CType(ar.AsyncState, StateObject)
    Dim SocketHandler As Socket = state.workSocket
    Try
      length = SocketHandler.EndReceive(ar)
    Catch
    End Try
    If length > 0 Then
      ' AppCallbackReceive either replies or issues the next BeginReceive for the rest of the
      ' request.
      AppCallbackReceive(state, length)
      If _TimeOutCheckType <> cNoCheck Then
        ' Any received data counts as activity and restarts this client's idle time.
        TimeSet(SocketHandler)
      End If
    Else
      'クライアントが切断した
      _DisconnectionUser(SocketHandler)
    End If
  End Sub

  '------------------------------------------------------------------------------
  '１ユーザーにデータを送信
  '------------------------------------------------------------------------------
  Private Sub _SendOne(ByVal SocketHandler As Socket, ByVal byteData() As Byte)
    Dim i As Integer
    Try
      ' The socket is passed as state so CallbackSend can end the send and then disconnect it.
      SocketHandler.BeginSend(byteData, 0, byteData.Length, SocketFlags.None, _
                              AddressOf CallbackSend, SocketHandler)
    Catch ex As Exception
      ' If BeginSend itself throws, the client is removed under the list lock and its socket
      ' closed.
      SyncLock ClientAccesses
        For i = 0 To ClientAccesses.Count - 1
          If Me.ClientAccesses(i) Is SocketHandler Then
            'エラー発生時はそのユーザーは切断されたとみなし、切断処理
            RemoveUser(i)
            Exit For
          End If
        Next
      End SyncLock
      SocketHandler.Close()
    End Try
  End Sub

  '------------------------------------------------------------------------------
  '全ユーザーにデータを送信
  '------------------------------------------------------------------------------
  Private Sub _SendAll(ByVal SocketHandler As Socket, ByVal byteData() As Byte)
    Dim i, j As Integer
    ' Slot 0 is a placeholder, and failed client indexes are stored from 1 on, so UBound > 0 means
    ' at least one send failed.
    Dim aryFlg(0) As Integer    'エラーが発生したユーザーのインデックス設定
    Dim ClientSocket As Socket

    '全員にデータを準備
    For i = 0 To ClientAccesses.Count - 1
      Try
        ClientSocket = CType(ClientAccesses(i), Socket)
        ClientSocket.BeginSend(byteData, 0, byteData.Length, SocketFlags.None, _
                               AddressOf CallbackSend, ClientSocket)
      Catch ex As Exception
        ClientSocket.Close()
        ReDim Preserve aryFlg(UBound(aryFlg) + 1)
        aryFlg(UBound(aryFlg)) = i
      End Try
    Next

    'エラーが発生したユーザーのインデックスがあれば切断処理に回す
    If UBound(aryFlg) > 0 Then
      ' Removing from the highest stored index down keeps the lower stored indexes valid. Failures
      ' at 2 and 5 remove 5, then 2.
      For j = UBound(aryFlg) To 1 Step -1
        RemoveUser(aryFlg(j))
      Next
    End If
  End Sub

  '------------------------------------------------------------------------------
  'ユーザ切断時の処理
  '------------------------------------------------------------------------------
  Private Sub _DisconnectionUser(ByVal SocketHandler As Socket)
    'ユーザーのインデックスを検索
    Dim i As Integer
    ' Lookup is by reference. A socket already removed is simply not found, and closing still
    ' follows.
    SyncLock ClientAccesses
      For i = 0 To ClientAccesses.Count - 1
        If Me.ClientAccesses(i) Is SocketHandler Then
          '一致するユーザーを切断する
          RemoveUser(i)
          Exit For
        End If
      Next
    End SyncLock

    AppDisconnectionUser(SocketHandler)

    'ユーザーから接続を切る 
    'シャットダウン処理を行っておく
    '（リセットされた接続はシャットダウンできないので、そのまま閉じる）
    Try
      ' Shutdown on a reset connection throws SocketException. It is ignored so that Close still
      ' runs.
      SocketHandler.Shutdown(SocketShutdown.Both)
    Catch ex As SocketException
    End Try
    'あらゆるアクセスを拒否
    SocketHandler.Close()
  End Sub

#Region "Accept"
  '-------------------------------------------------------------------------------
  'Accept
  '-------------------------------------------------------------------------------
  Private Sub Accept()
    Dim oIP As System.Net.IPAddress
    Dim iDNS As IPHostEntry = Dns.GetHostEntry(Dns.GetHostName)
    ' Uses the same host address list as Form1_Load, so _NICNo must be the index selected there.
    oIP = iDNS.AddressList(_NICNo)
    'ローカルの任意のポートで待ち受ける
    Dim endPoint As New IPEndPoint(oIP, _PortNumber)
    'クライアントからのアクセスを保存する
    ClientAccesses = New System.Collections.ArrayList
    'リッスン開始
    SocketListener.Bind(endPoint)
    'MAX同時接続数をセット
    SocketListener.Listen(cMaxConnections)
    'クライアントからのアクセスに接続できるようにする
    SocketListener.BeginAccept(AddressOf CallbackAccept, SocketListener)
  End Sub

  '-------------------------------------------------------------------------------
  'Accept成功時のコールバック
  '-------------------------------------------------------------------------------
  Private Sub CallbackAccept(ByVal ar As IAsyncResult)
    'オブジェクトの代入
    'delegate化しておかないとスレッドセーフでない為
    'クロスなスレッドを内部で呼んでいると怒られます
    Dim s As Socket = ar.AsyncState.EndAccept(ar)
    '接続情報保存
    SyncLock ClientAccesses
      ' The list lock keeps the socket list and the time array in step with the other callbacks.
      ClientAccesses.Add(s)
      '一人分のデータを確保（２人目なら２確保）
      ReDim Preserve Time_ClientAccesses(ClientAccesses.Count)
      ' The array is grown to Count elements, one more than needed. The new client's slot is
      ' stamped with the accept time.
      Time_ClientAccesses(ClientAccesses.Count - 1) = Date.Now
    End SyncLock
    ' After the hook, the listener is re-armed for the next client, and then the first receive is
    ' started on this socket.
    AppCallbackAccept(s)
    'Acceptの継続
    SocketListener.BeginAccept(AddressOf CallbackAccept, SocketListener)
    '受信データの準備
    Dim state As New StateObject()
    ' New Byte(n) creates n + 1 elements, and each receive fills at most _buffer_size of them.
    state.buffer = New Byte(_buffer_size) {}
    state.workSocket = s
    'データの終わりまでバッファに詰め込む
    s.BeginReceive(state.buffer, 0, _buffer_size, SocketFlags.None, AddressOf CallbackReceive, state)
  End Sub
#End Region

  '-------------------------------------------------------------------------------
  'user を削除する
  '-------------------------------------------------------------------------------
  Private Sub RemoveUser(ByVal uIndex As Integer)
    'Socketを削除し、以降ユーザ数であわないユーザから上へずらす
    Dim i As Integer
    ' Times above uIndex shift down one before the socket is removed, keeping both lists aligned.
    ' For example, removing index 1 of 3 copies slot 2 into slot 1.
    For i = uIndex To ClientAccesses.Count - 2
      Time_ClientAccesses(i) = Time_ClientAccesses(i + 1)
    Next
    ClientAccesses.RemoveAt(uIndex)
  End Sub

  '-------------------------------------------------------------------------------
  'データ送信成功時コールバック
  '-------------------------------------------------------------------------------
  Private Sub CallbackSend(ByVal ar As IAsyncResult)
    'delegate化しておかないとスレッドセーフでない為
    'クロスなスレッドを内部で呼んでいると怒られます
    Try
      ' AsyncState is the socket given to BeginSend. A reset during the send is ignored so that
      ' cleanup still happens.
      ar.AsyncState.EndSend(ar)
    Catch ex As SocketException
      'ブラウザが受信を中断した（接続のリセット）ときも、切断処理に進む
    End Try
    If _TimeOutCheckType <> cNoCheck Then
      TimeSet(CType(ar.AsyncState, Socket))
    End If
    AppCallbackSend(CType(ar.AsyncState, Socket))
  End Sub

  '-------------------------------------------------------------------------------
  'タイムアウト測定用--------------------------------------------------------------
  '-------------------------------------------------------------------------------
  'タイムアウト時間測定開始
  Private Sub TimeSet(ByVal SocketHandler As Socket)
    Dim i As Integer
    ' Finds the socket by reference and stamps the current time. A socket not in the list is
    ' ignored.
    For i = 0 To ClientAccesses.Count - 1
      If Me.ClientAccesses(i) Is SocketHandler Then
        Time_ClientAccesses(i) = Now
        Exit For
      End If
    Next
  End Sub

  'タイムアウト発生時処理
  Private Sub Timer1_Tick(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles Timer1.Tick
    Dim i As Integer
    Dim SocketHandler As Socket
    ' Walks backward so that RemoveUser's shifting leaves the lower, unvisited entries in place.
    For i = ClientAccesses.Count - 1 To 0 Step -1
      ' A client counts as idle after _TimeOut milliseconds without activity; 60000 means more
      ' than one minute.
      If System.DateTime.Now > Time_ClientAccesses(i).AddMilliseconds(_TimeOut) Then
        Try
          SocketHandler = CType(ClientAccesses(i), Socket)
          'タイムアウト処理
          If _TimeOutCheckType = cTime Then
            '切断
            RemoveUser(i)
            ' For cTime, the entry is removed first and then the socket is shut down and closed.
            ' Any other checking type sends _CheckTimeOutData, a single space, as a probe.
            SocketHandler.Shutdown(SocketShutdown.Both)
            SocketHandler.Close()
          Else
            '確認メッセージ送信
            _SendOne(SocketHandler, _CheckTimeOutData)
          End If
        Catch ex As Exception
          ' Failures during timeout handling are only logged, and the loop goes on with the next
          ' client.
          _OutputData(vbCrLf & ex.ToString)
        End Try
      End If
    Next
  End Sub

#Region " //--- 共有変数の定義 -------------------------------------------- "
  '------------------------------------------------------------------------------
  '共通変数（設定で値をセットする）
  '------------------------------------------------------------------------------
  'タイムアウトチェック処理の種類を表す定数
  Private Const cNoCheck As String = "NoCheck"
  ''' <summary>
  ''' cTime disconnects idle clients, other values except cNoCheck probe them, and the default
  ''' cNoCheck disables checking.
  ''' </summary>
  Private Const cTime As String = "Time"

  'MAX同時接続数
  Private Const cMaxConnections As Integer = 100

  '利用するネットワークデバイス(ＮＩＣ)
  Private _NICNo As Integer = 0

  'LISTENポート番号
  Private _PortNumber As Integer

  'バッファサイズ
  Private _buffer_size As Integer = 1024

  'タイムアウト時間
  Private _TimeOut As Integer = 60000

  'タイムアウト対象インターバル
  Private _TimeOutCheckInterval As Integer = 120000

  'タイムアウトチェック処理の種類
  Private _TimeOutCheckType As String = cNoCheck

  'Ping代わりに使用するバイト
  Private _CheckTimeOutData As Byte() = Encoding.Default.GetBytes(" ")


#End Region

End Class
