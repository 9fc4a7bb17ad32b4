' Wraps a TCP client connection as a resource whose endpoint is Host, stored through the base root
' value, plus Port. Connect opens a new TcpClient, SendData writes text as ASCII bytes over the
' open stream, and Disconnect closes the client. Each of these methods first resets the status
' and, on failure, records a status code and a "Class : Method : message" description.
' RaiseException decides whether the error is also rethrown. ConnectionState records whether the
' last Connect succeeded, and SendData refuses to write unless it is OPEN.
Imports FWBO_RESOURCE.CLSFW_PUBLICENUM

<ComClass(CLSFW_TCPSOCKET.ClassId, CLSFW_TCPSOCKET.InterfaceId, CLSFW_TCPSOCKET.EventsId)>
Public Class CLSFW_TCPSOCKET
    Inherits CLSFW_VIRTUALRESOURCE

    Public Const ClassId As String = "80781527-2832-4911-843b-66be0f962631"
    Public Const InterfaceId As String = "cfbbbca2-d86e-4e64-97f7-1c7f34134e70"
    Public Const EventsId As String = "f03f8d93-7527-4f3f-8e53-eb42d8ddf673"

    Private pPort As Integer
    ''' <summary>
    ''' Starts as CLOSE and becomes OPEN only after a successful Connect.
    ''' </summary>
    Private pConnectionState As TCPConnectionState = TCPConnectionState.CLOSE
    ''' <summary>
    ''' A new client is created by each Connect and set to Nothing by Disconnect.
    ''' </summary>
    Private pClient As System.Net.Sockets.TcpClient

    Public Overrides ReadOnly Property WebMode() As Boolean
        Get
            Return Web
        End Get
    End Property

    Public Property Host() As String
        Get
            Return Root
        End Get
        Set(value As String)
            ' Host is kept in the base class root through SetRoot and read back from Root.
            SetRoot(value)
        End Set
    End Property

    Public Property Port() As Integer
        Get
            Return pPort
        End Get
        Set(value As Integer)
            pPort = value
        End Set
    End Property

    ''' <summary>
    ''' Publicly writable, so SendData's OPEN check relies on callers not setting it falsely.
    ''' </summary>
    Public Property ConnectionState() As TCPConnectionState
        Get
            Return pConnectionState
        End Get
        Set(value As TCPConnectionState)
            pConnectionState = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        ResourceType = EnumResourceType.TCPSOCKET
    End Sub

    ''' <summary>
    ''' Lets code inside the assembly choose whether failures are rethrown or only recorded in the
    ''' status.
    ''' </summary>
    Friend Sub New(pRaiseException As Boolean)
        Me.New()
        RaiseException = pRaiseException
    End Sub

    Public Sub Connect()

        Try
            ResetStatus()
            pClient = New System.Net.Sockets.TcpClient()
            pClient.Connect(Host, Port)
            ConnectionState = TCPConnectionState.OPEN
        Catch ex As Exception
            ConnectionState = TCPConnectionState.CLOSE
            ' The description has the form "CLSFW_TCPSOCKET : Connect : <exception message>".
            SetStatus(EnumStatusType.ERRORE_SCONOSCIUTO, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            If RaiseException Then Throw ex
        End Try

    End Sub

    Public Sub Disconnect()

        Try
            ResetStatus()
            ' The Nothing check lets Disconnect run safely even when Connect was never called or
            ' failed before the client was created.
            If pClient IsNot Nothing Then pClient.Close()
            pClient = Nothing
            ConnectionState = TCPConnectionState.CLOSE
        Catch ex As Exception
            SetStatus(EnumStatusType.ERRORE_DISCONNESSIONE, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            If RaiseException Then Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Sends the text as it is, in ASCII as CLSFW_VBRSOCKET does.
    ''' </summary>
    Public Sub SendData(Value As String)

        Try
            ResetStatus()
            ' A closed state raises an error that is handled like any other send failure: the
            ' status is recorded and the error is rethrown only if RaiseException is set.
            If ConnectionState <> TCPConnectionState.OPEN Then
                Throw New Exception("Connessione chiusa, impossibile inviare i dati")
            End If
            ' ASCII encoding replaces characters above 127 with '?' (byte 63), so "è" is sent as
            ' 63.
            Dim data() As Byte = System.Text.Encoding.ASCII.GetBytes(Value)
            pClient.GetStream().Write(data, 0, data.Length)
        Catch ex As Exception
            SetStatus(EnumStatusType.ERRORE_SCONOSCIUTO, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            If RaiseException Then Throw ex
        End Try

    End Sub

    Public Overrides Function CopyObject() As CLSFW_VIRTUALRESOURCE

        Dim objCopy As New CLSFW_TCPSOCKET()

        ' The copy is a new unconnected instance; only properties transferred by
        ' SetPropertyFromResource are carried over.
        objCopy.SetPropertyFromResource(Me)

        Return objCopy

    End Function

    Public Overloads Sub Dispose()

        Dispose(True)

        GC.SuppressFinalize(Me)

    End Sub



    Public Overrides ReadOnly Property Status As EnumStatusType
        Get
            ' Reflects the last ResetStatus or SetStatus from Connect, Disconnect or SendData.
            Return pStatus.code
        End Get
    End Property


    Public Overrides ReadOnly Property StatusDescription As String
        Get
            Return pStatus.description
        End Get
    End Property

    Public Overrides ReadOnly Property CloudMode As Boolean
        Get
            Return Cloud
        End Get
    End Property

End Class
