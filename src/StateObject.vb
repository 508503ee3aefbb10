Imports System.Text
Imports System.Net.Sockets
Imports System.Net

Public Class StateObject
  ''' <summary>
  ''' Per-connection receive state passed through BeginReceive.
  ''' </summary>
  Public workSocket As Socket = Nothing
  Public buffer() As Byte
  Public sb As New StringBuilder()
  Public send_buffer As String
  ''' <summary>
  ''' Each connection uses its own WebClient.
  ''' </summary>
  Public web_client As New WebClient
End Class
