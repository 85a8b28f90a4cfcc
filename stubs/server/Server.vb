' Stand-in for the two web servers that DMRAlerts reads and this machine can't reach: the VK-DMR
' monitor page (http://rpt.vkdmr.com/ipsc/_monitor.html) and RadioID.net's API
' (https://www.radioid.net/api/dmr/...). It is a proxy on loopback that the program reaches through
' http_proxy: an http request comes whole, an https one by CONNECT and then TLS with the
' certificate given. Answers come from the data folder given, read again for every request:
' heard.csv (the monitor page's rows, oldest first), users.csv and repeaters.csv (RadioID records,
' the first line naming the keys). It prints the port it listens on.
' Usage: Server.exe DATA-FOLDER CERTIFICATE.pfx
Module Server
  Private DataFolder As String
  Private Certificate As X509Certificate2

  Sub Main(args As String())
    DataFolder = args(0)
    Certificate = New X509Certificate2(args(1), "")
    Dim listener As New TcpListener(IPAddress.Loopback, 0)
    listener.Start()
    Console.WriteLine(CType(listener.LocalEndpoint, IPEndPoint).Port)
    Do
      Dim client = listener.AcceptTcpClient()
      Threading.ThreadPool.QueueUserWorkItem(Sub() Serve(client))
    Loop
  End Sub

  Private Sub Serve(client As TcpClient)
    Try
      Using client
        Dim stream As Stream = client.GetStream()
        Dim target = RequestTarget(stream)
        If target = "www.radioid.net:443" Then
          Send(stream, "200 Connection established", Nothing, Nothing)
          Dim tls As New SslStream(stream)
          tls.AuthenticateAsServer(Certificate)
          stream = tls
          target = "https://www.radioid.net" & RequestTarget(stream)
        End If
        Answer(stream, New Uri(target))
      End Using
    Catch ex As Exception
      Console.Error.WriteLine(ex.Message)
    End Try
  End Sub

  ''' <summary>Reads a request's head and gives the target of its first line.</summary>
  Private Function RequestTarget(stream As Stream) As String
    Dim head As New Text.StringBuilder()
    Do Until head.ToString().EndsWith(vbCrLf & vbCrLf)
      Dim b = stream.ReadByte()
      If b < 0 Then Throw New EndOfStreamException()
      head.Append(ChrW(b))
    Loop
    Return head.ToString().Split(" "c)(1)
  End Function

  Private Sub Answer(stream As Stream, target As Uri)
    Dim query = Uri.UnescapeDataString(target.Query.TrimStart("?"c)).Split("="c)
    Select Case target.GetLeftPart(UriPartial.Path)
      Case "http://rpt.vkdmr.com/ipsc/_monitor.html"
        Send(stream, "200 OK", "text/html", MonitorPage())
      Case "https://www.radioid.net/api/dmr/user/"
        Send(stream, "200 OK", "application/json", Records("users.csv", query(0), query.Last()))
      Case "https://www.radioid.net/api/dmr/repeater/"
        Send(stream, "200 OK", "application/json", Records("repeaters.csv", query(0), query.Last()))
      Case Else
        Send(stream, "404 Not Found", "text/plain", "Not found")
    End Select
  End Sub

  ''' <summary>The monitor page: a table of the heard stations, newest first.</summary>
  Private Function MonitorPage() As String
    Dim lines = File.ReadAllLines(Path.Combine(DataFolder, "heard.csv"))
    Dim page As New Text.StringBuilder("<html><body><table>" & vbLf)
    page.Append("<tr><th>" & lines(0).Replace(",", "</th><th>") & "</th></tr>" & vbLf)
    For Each line In lines.Skip(1).Reverse()
      page.Append("<tr><td>" & line.Replace(",", "</td><td>") & "</td></tr>" & vbLf)
    Next
    Return page.Append("<tr><td>&nbsp;</td></tr>" & vbLf & "</table></body></html>").ToString()
  End Function

  ''' <summary>The records whose key (id or callsign) has the value asked for, as RadioID's JSON.</summary>
  Private Function Records(dataFile As String, key As String, value As String) As String
    Dim lines = File.ReadAllLines(Path.Combine(DataFolder, dataFile))
    Dim keys = lines(0).Split(","c)
    Dim found = (From line In lines.Skip(1)
                 Let fields = line.Split(","c)
                 Where String.Equals(fields(Array.IndexOf(keys, key)), value, StringComparison.OrdinalIgnoreCase)
                 Select "{" & String.Join(",", keys.Select(Function(k, i) """" & k & """:""" & fields(i) & """")) & "}").ToArray()
    Return "{""count"":" & found.Length & ",""results"":[" & String.Join(",", found) & "]}"
  End Function

  Private Sub Send(stream As Stream, status As String, type As String, body As String)
    Dim bytes = Text.Encoding.UTF8.GetBytes(If(body, ""))
    Dim head = "HTTP/1.1 " & status & vbCrLf
    If body IsNot Nothing Then head &= "Content-Type: " & type & "; charset=utf-8" & vbCrLf & "Content-Length: " & bytes.Length & vbCrLf & "Connection: close" & vbCrLf
    Dim headBytes = Text.Encoding.ASCII.GetBytes(head & vbCrLf)
    stream.Write(headBytes, 0, headBytes.Length)
    stream.Write(bytes, 0, bytes.Length)
    stream.Flush()
  End Sub
End Module
