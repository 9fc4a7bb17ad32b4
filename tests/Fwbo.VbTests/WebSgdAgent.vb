Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.Text
Imports System.Threading
Imports Newtonsoft.Json.Linq

''' <summary>
''' Test stand-in for the dispatcher and its client agent: a websocket listener on 127.0.0.1 that answers
''' the registration with "pipe_ready" and each websgd command with what Answer returns for it.
''' </summary>
Friend NotInheritable Class WebSgdAgent
    Implements IDisposable

    Private ReadOnly _listener As TcpListener
    Private ReadOnly _answer As Func(Of JObject, JObject)
    Public ReadOnly Commands As New List(Of JObject)
    ''' <summary>False: the registration is never answered, so the link stays unconfirmed.</summary>
    Public ConfirmRegistration As Boolean = True
    Public Connections As Integer
    ''' <summary>Set when a connection ends.</summary>
    Public ReadOnly Closed As New ManualResetEventSlim()

    Public Sub New(ByVal answer As Func(Of JObject, JObject))
        _answer = answer
        _listener = New TcpListener(IPAddress.Loopback, 0)
        _listener.Start()
        Dim t As New Thread(AddressOf AcceptLoop) With {.IsBackground = True}
        t.Start()
    End Sub

    Public ReadOnly Property Port As Integer
        Get
            Return CType(_listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    ''' <summary>Turns web mode on for the framework, pointing it at this listener.</summary>
    Public Sub EnterWebMode()
        Environment.SetEnvironmentVariable("WEBRender", "1")
        Environment.SetEnvironmentVariable("VBRSessionID", "desk-127.0.0.1__" & Port.ToString())
    End Sub

    Private Sub AcceptLoop()
        Try
            While True
                Dim client As TcpClient = _listener.AcceptTcpClient()
                Interlocked.Increment(Connections)
                Dim t As New Thread(Sub()
                                        Try
                                            Serve(client)
                                        Finally
                                            Closed.Set()
                                        End Try
                                    End Sub) With {.IsBackground = True}
                t.Start()
            End While
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Serve(ByVal client As TcpClient)
        Using client
            Dim s As NetworkStream = client.GetStream()
            client.ReceiveTimeout = 10000
            Dim request As New StringBuilder()
            While Not request.ToString().EndsWith(vbCrLf & vbCrLf)
                Dim b As Integer = s.ReadByte()
                If b < 0 Then Return
                request.Append(ChrW(b))
            End While
            Dim key As String = (From l In request.ToString().Split({vbCrLf}, StringSplitOptions.None)
                                 Where l.StartsWith("Sec-WebSocket-Key:", StringComparison.OrdinalIgnoreCase)
                                 Select l.Substring(18).Trim()).First()
            Dim accept As String = Convert.ToBase64String(SHA1.Create().ComputeHash(Encoding.ASCII.GetBytes(key & "258EAFA5-E914-47DA-95CA-C5AB0DC85B11")))
            Dim answer As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 101 Switching Protocols" & vbCrLf & "Upgrade: websocket" & vbCrLf & "Connection: Upgrade" & vbCrLf & "Sec-WebSocket-Accept: " & accept & vbCrLf & vbCrLf)
            s.Write(answer, 0, answer.Length)
            Try
                While True
                    Dim b0 As Integer = s.ReadByte()
                    Dim b1 As Integer = s.ReadByte()
                    If b0 < 0 OrElse b1 < 0 OrElse (b0 And &HF) = 8 Then Return
                    Dim len As Integer = b1 And &H7F
                    If len = 126 Then len = (s.ReadByte() << 8) Or s.ReadByte()
                    Dim mask(3) As Byte
                    s.Read(mask, 0, 4)
                    Dim data(len - 1) As Byte
                    Dim read As Integer = 0
                    While read < len
                        read += s.Read(data, read, len - read)
                    End While
                    For i As Integer = 0 To len - 1
                        data(i) = data(i) Xor mask(i Mod 4)
                    Next
                    For Each line As String In Encoding.UTF8.GetString(data).Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
                        Dim msg As JObject = JObject.Parse(line)
                        If msg("pipe_id") IsNot Nothing Then
                            If ConfirmRegistration Then Send(s, "{""action"":""system"",""status"":""pipe_ready""}")
                        Else
                            SyncLock Commands
                                Commands.Add(msg)
                            End SyncLock
                            Dim reply As JObject = _answer(msg)
                            reply("action") = "websgd"
                            reply("handle") = msg("handle")
                            reply("reqID") = msg("reqID")
                            Send(s, reply.ToString(Newtonsoft.Json.Formatting.None))
                        End If
                    Next
                End While
            Catch ex As IOException
            End Try
        End Using
    End Sub

    Private Shared Sub Send(ByVal s As Stream, ByVal text As String)
        Dim payload As Byte() = Encoding.UTF8.GetBytes(text & vbLf)
        Dim frame As New MemoryStream()
        frame.WriteByte(&H81)
        If payload.Length < 126 Then
            frame.WriteByte(CByte(payload.Length))
        Else
            frame.WriteByte(126)
            frame.WriteByte(CByte(payload.Length >> 8))
            frame.WriteByte(CByte(payload.Length And &HFF))
        End If
        frame.Write(payload, 0, payload.Length)
        s.Write(frame.ToArray(), 0, CInt(frame.Length))
    End Sub

    Public Shared Function B64(ByVal text As String) As String
        Return Convert.ToBase64String(Encoding.UTF8.GetBytes(text))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _listener.Stop()
        Environment.SetEnvironmentVariable("WEBRender", Nothing)
        Environment.SetEnvironmentVariable("VBRSessionID", Nothing)
    End Sub
End Class
