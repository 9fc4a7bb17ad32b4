Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports FWBO_RESOURCE
Imports FWBO_RESOURCE.CLSFW_PUBLICENUM
Imports Xunit

''' <summary>CLSFW_TCPSOCKET as CLSFW_CONSTRUCTOR hands it out, against a listener of the test.</summary>
Public Class TcpSocketTests

    <Fact>
    Public Sub TextIsSentToTheHostAndPort()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Try
            Dim socket As CLSFW_TCPSOCKET = New CLSFW_CONSTRUCTOR().getCLSFW_TCPSOCKET()
            socket.Host = "127.0.0.1"
            socket.Port = CType(listener.LocalEndpoint, IPEndPoint).Port
            socket.Connect()
            Assert.Equal(TCPConnectionState.OPEN, socket.ConnectionState)
            Using peer As TcpClient = listener.AcceptTcpClient()
                socket.SendData("STAMPA;42")
                socket.Disconnect()
                Assert.Equal(TCPConnectionState.CLOSE, socket.ConnectionState)
                Assert.Equal(EnumStatusType.OK, socket.Status)
                peer.ReceiveTimeout = 10000
                Using reader As New IO.StreamReader(peer.GetStream(), Encoding.ASCII)
                    Assert.Equal("STAMPA;42", reader.ReadToEnd())
                End Using
            End Using
        Finally
            listener.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub ErrorsAreKeptInTheStatusOrRaised()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim closedPort As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()

        Dim kept As CLSFW_TCPSOCKET = New CLSFW_CONSTRUCTOR().getCLSFW_TCPSOCKET()
        kept.Host = "127.0.0.1"
        kept.Port = closedPort
        kept.Connect()
        Assert.Equal(EnumStatusType.ERRORE_SCONOSCIUTO, kept.Status)
        Assert.StartsWith("CLSFW_TCPSOCKET : Connect : ", kept.StatusDescription)
        Assert.Equal(TCPConnectionState.CLOSE, kept.ConnectionState)
        kept.SendData("x")
        Assert.Equal("CLSFW_TCPSOCKET : SendData : Connessione chiusa, impossibile inviare i dati", kept.StatusDescription)

        Dim raised As CLSFW_TCPSOCKET = New CLSFW_CONSTRUCTOR().getCLSFW_TCPSOCKET(True)
        raised.Host = "127.0.0.1"
        raised.Port = closedPort
        Assert.Throws(Of SocketException)(Sub() raised.Connect())
        Assert.Equal(EnumStatusType.ERRORE_SCONOSCIUTO, raised.Status)
    End Sub

End Class
