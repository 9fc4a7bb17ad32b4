' Stand-in plumbing (not a product): an HttpListener on 127.0.0.1 answering SOAP posts, for the VB stand-ins and tests
' (Soap.VbTests, 020's example). When Authorize is set, a request whose Authorization header it refuses gets 401 with a
' Basic challenge, as a service behind HTTP authentication answers.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

''' <summary>
''' An HttpListener on 127.0.0.1 and a free port that answers each request with the reply that the
''' test builds from the request body; it records every request body.
''' </summary>
Public NotInheritable Class SoapListener
    Implements IDisposable

    Public Class Reply
        Public Status As Integer = 200
        Public ContentType As String = "text/xml; charset=utf-8"
        Public Body As Byte()
    End Class

    Private ReadOnly _listener As New HttpListener()
    Private ReadOnly _handler As Func(Of String, Reply)
    Public ReadOnly Property Address As String
    Public ReadOnly Property Requests As New List(Of String)
    Public Property Authorize As Func(Of String, Boolean)

    Public Sub New(handler As Func(Of String, Reply))
        _handler = handler
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Address = "http://127.0.0.1:" & port & "/ws/"
        _listener.Prefixes.Add(Address)
        _listener.Start()
        Dim t As New Thread(AddressOf Loop_) With {.IsBackground = True}
        t.Start()
    End Sub

    Private Sub Loop_()
        While _listener.IsListening
            Dim ctx As HttpListenerContext
            Try
                ctx = _listener.GetContext()
            Catch
                Return
            End Try
            Dim body As String
            Using r As New StreamReader(ctx.Request.InputStream, Encoding.UTF8)
                body = r.ReadToEnd()
            End Using
            If Authorize IsNot Nothing AndAlso Not Authorize(ctx.Request.Headers("Authorization")) Then
                ctx.Response.StatusCode = 401
                ctx.Response.AddHeader("WWW-Authenticate", "Basic realm=""services""")
                ctx.Response.Close()
                Continue While
            End If
            SyncLock Requests
                Requests.Add(body)
            End SyncLock
            Dim rep As Reply
            Try
                rep = _handler(body)
            Catch ex As Exception
                rep = Fault(ex.Message)
            End Try
            ctx.Response.StatusCode = rep.Status
            ctx.Response.ContentType = rep.ContentType
            ctx.Response.OutputStream.Write(rep.Body, 0, rep.Body.Length)
            ctx.Response.Close()
        End While
    End Sub

    Public ReadOnly Property LastRequest As String
        Get
            SyncLock Requests
                Return If(Requests.Count = 0, Nothing, Requests(Requests.Count - 1))
            End SyncLock
        End Get
    End Property

    ''' <summary>A SOAP envelope (1.1, or 1.2 when soap12) around the body XML.</summary>
    Public Shared Function Envelope(bodyXml As String, Optional soap12 As Boolean = False) As Reply
        Dim ns = If(soap12, "http://www.w3.org/2003/05/soap-envelope", "http://schemas.xmlsoap.org/soap/envelope/")
        Dim xml = "<?xml version=""1.0"" encoding=""utf-8""?><s:Envelope xmlns:s=""" & ns & """><s:Body>" & bodyXml & "</s:Body></s:Envelope>"
        Return New Reply With {.Body = Encoding.UTF8.GetBytes(xml),
                               .ContentType = If(soap12, "application/soap+xml; charset=utf-8", "text/xml; charset=utf-8")}
    End Function

    ''' <summary>A SOAP 1.1 fault (HTTP 500).</summary>
    Public Shared Function Fault(message As String) As Reply
        Dim r = Envelope("<s:Fault><faultcode>s:Server</faultcode><faultstring>" & Global.System.Security.SecurityElement.Escape(message) & "</faultstring></s:Fault>")
        r.Status = 500
        Return r
    End Function

    ''' <summary>An MTOM SOAP 1.2 answer whose body refers to the binary part as "cid:part1".</summary>
    Public Shared Function Mtom(bodyXml As String, part As Byte()) As Reply
        Const b As String = "uuid:mtom-boundary"
        Dim xml = "<s:Envelope xmlns:s=""http://www.w3.org/2003/05/soap-envelope""><s:Body>" & bodyXml & "</s:Body></s:Envelope>"
        Dim ms As New MemoryStream()
        Dim w = Sub(s As String)
                    Dim x = Encoding.UTF8.GetBytes(s)
                    ms.Write(x, 0, x.Length)
                End Sub
        w("--" & b & vbCrLf & "Content-ID: <root>" & vbCrLf & "Content-Transfer-Encoding: 8bit" & vbCrLf &
          "Content-Type: application/xop+xml;charset=utf-8;type=""application/soap+xml""" & vbCrLf & vbCrLf & xml & vbCrLf)
        w("--" & b & vbCrLf & "Content-ID: <part1>" & vbCrLf & "Content-Transfer-Encoding: binary" & vbCrLf &
          "Content-Type: application/octet-stream" & vbCrLf & vbCrLf)
        ms.Write(part, 0, part.Length)
        w(vbCrLf & "--" & b & "--" & vbCrLf)
        Return New Reply With {
            .ContentType = "multipart/related; type=""application/xop+xml""; start=""<root>""; boundary=""" & b & """; start-info=""application/soap+xml""",
            .Body = ms.ToArray()}
    End Function

    Public Const XopInclude As String = "<xop:Include href=""cid:part1"" xmlns:xop=""http://www.w3.org/2004/08/xop/include""/>"

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            _listener.Stop()
            _listener.Close()
        Catch
        End Try
    End Sub
End Class
