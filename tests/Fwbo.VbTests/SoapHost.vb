Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

''' <summary>
''' Test stand-in for the portal's web services: an HttpListener on 127.0.0.1 that records each SOAP
''' request and answers with the body that the test gives for its SOAPAction (a fault when there is none).
''' </summary>
Friend NotInheritable Class SoapHost
    Implements IDisposable

    Private ReadOnly _listener As New HttpListener()
    Public ReadOnly Prefix As String
    Public ReadOnly Answers As New Dictionary(Of String, String)
    Public ReadOnly Requests As New List(Of Tuple(Of String, String, String))

    Public Sub New()
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Prefix = "http://127.0.0.1:" & port.ToString() & "/"
        _listener.Prefixes.Add(Prefix)
        _listener.Start()
        Dim t As New Thread(AddressOf Serve) With {.IsBackground = True}
        t.Start()
    End Sub

    Private Sub Serve()
        Try
            While _listener.IsListening
                Dim ctx As HttpListenerContext = _listener.GetContext()
                Dim body As String
                Using r As New StreamReader(ctx.Request.InputStream)
                    body = r.ReadToEnd()
                End Using
                Dim action As String = If(ctx.Request.Headers("SOAPAction"), "").Trim(""""c)
                SyncLock Requests
                    Requests.Add(Tuple.Create(action, body, If(ctx.Request.Headers("X-TS-TOKEN"), "")))
                End SyncLock
                Dim inner As String = Nothing
                Dim xml As String
                If Answers.TryGetValue(action, inner) Then
                    ctx.Response.StatusCode = 200
                    xml = inner
                Else
                    ctx.Response.StatusCode = 500
                    xml = "<soap:Fault><faultcode>soap:Server</faultcode><faultstring>operazione sconosciuta " & action & "</faultstring></soap:Fault>"
                End If
                Dim bytes As Byte() = Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body>" & xml & "</soap:Body></soap:Envelope>")
                ctx.Response.ContentType = "text/xml; charset=utf-8"
                ctx.Response.ContentLength64 = bytes.Length
                ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
                ctx.Response.Close()
            End While
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _listener.Close()
    End Sub
End Class
