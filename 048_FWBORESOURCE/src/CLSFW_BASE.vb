' Missing own code of the product, written from its callers: the base class of every resource class.
' It keeps the status (first set by SetStatus, read through Status/StatusDescription), tells web mode
' (environment WEBRender=1, as CLSFW_VBRSOCKET reads it) and cloud mode (CloudCustomerPath set, as
' CLSFW_FILEUTILITY reads it), and talks to the client agent "WebSGD" through CLSFW_VBRSOCKET:
' ConnectWebMode, SendWebSGDCommand (sends one JSON command and waits for the answer with the same
' reqID) and DisconnectWebMode. The render host tells the agent's version and whether the client is a
' Unix machine in WebSGDVersion and WebSGDClientOS, beside VBRSessionID.
Imports System.Runtime.InteropServices
Imports System.Threading
Imports Newtonsoft.Json.Linq

<ComVisible(False)>
Public MustInherit Class CLSFW_BASE
    Inherits CLSFW_PUBLICENUM
    Implements IDisposable

    <StructLayout(LayoutKind.Sequential)>
    Protected Structure StatusStructure
        Public code As EnumStatusType
        Public description As String
    End Structure

    Protected pStatus As StatusStructure
    Protected disposed As Boolean = False

    Private pRaiseException As Boolean = False
    Private pTeamPortalProcId As Integer
    Private pTimeout As Integer = 60000

    Private Shared ReadOnly HandleId As String = Process.GetCurrentProcess().Id.ToString()
    Private Shared ReqCounter As Integer = 0

    Private WithEvents pSocket As CLSFW_VBRSOCKET
    Private ReadOnly pAnswers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Public Sub New()
        ResetStatus()
    End Sub

#Region "Status"
    ''' <summary>When True the public methods rethrow the errors they record in the status.</summary>
    Public Property RaiseException() As Boolean
        Get
            Return pRaiseException
        End Get
        Set(ByVal value As Boolean)
            pRaiseException = value
        End Set
    End Property

    Public Overridable ReadOnly Property Status() As EnumStatusType
        Get
            Return pStatus.code
        End Get
    End Property

    Public Overridable ReadOnly Property StatusDescription() As String
        Get
            Return pStatus.description
        End Get
    End Property

    Protected Sub ResetStatus()
        pStatus.code = EnumStatusType.OK
        pStatus.description = ""
    End Sub

    ''' <summary>The last call wins: a later error, or OK, replaces what was there.</summary>
    Protected Sub SetStatus(ByVal code As EnumStatusType, Optional ByVal description As String = "")
        pStatus.code = code
        pStatus.description = description
        If code <> EnumStatusType.OK Then MOD_LOG.LogDebug(Me.GetType().Name, code.ToString() & " " & description)
    End Sub
#End Region

#Region "Modes"
    Public Overridable ReadOnly Property WebMode() As Boolean
        Get
            Return Web
        End Get
    End Property

    Public Overridable ReadOnly Property CloudMode() As Boolean
        Get
            Return Cloud
        End Get
    End Property

    ''' <summary>The base's own values, which overrides of WebMode and CloudMode return (CLSFW_TCPSOCKET).</summary>
    Protected ReadOnly Property Web() As Boolean
        Get
            Return Environment.GetEnvironmentVariable("WEBRender") = "1"
        End Get
    End Property

    Protected ReadOnly Property Cloud() As Boolean
        Get
            Return CloudCustomerPath() <> ""
        End Get
    End Property

    ''' <summary>The customer's own folder in cloud mode, "" otherwise.</summary>
    Protected Function CloudCustomerPath() As String
        Return If(Environment.GetEnvironmentVariable("CloudCustomerPath"), "")
    End Function

    Public Overridable Function IsWebModeOn() As Boolean
        Return WebMode
    End Function

    ''' <summary>True when the client agent answers: web mode on and the dispatcher connection can be made.</summary>
    Public Overridable Function IsWebSGDOn() As Boolean
        If Not WebMode Then Return False
        Try
            ConnectWebMode()
            DisconnectWebMode()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Client resources are usable locally, and in web mode while the agent answers.</summary>
    Public Overridable Function IsClientResourceUsable() As Boolean
        Return Not WebMode OrElse IsWebSGDOn()
    End Function

    Public Overridable ReadOnly Property IsUnixClient() As Boolean
        Get
            Return WebMode AndAlso String.Equals(Environment.GetEnvironmentVariable("WebSGDClientOS"), "unix", StringComparison.OrdinalIgnoreCase)
        End Get
    End Property

    Public Overridable Property TeamPortalProcId() As Integer
        Get
            Return pTeamPortalProcId
        End Get
        Set(ByVal value As Integer)
            pTeamPortalProcId = value
        End Set
    End Property
#End Region

    ''' <summary>Set by the classes that write debug information to the log.</summary>
    Protected Property EnableDebug() As Boolean

#Region "WebSGD"
    ''' <summary>Milliseconds to wait for the connection and for each answer of the agent.</summary>
    Protected Property Timeout() As Integer
        Get
            Return pTimeout
        End Get
        Set(ByVal value As Integer)
            pTimeout = value
        End Set
    End Property

    ''' <summary>The client handle that every command carries ("&lt;process&gt;x0").</summary>
    Friend ReadOnly Property Handle() As String
        Get
            Return HandleId & "x0"
        End Get
    End Property

    ''' <summary>A new request id for each command, e.g. "FO1234x3".</summary>
    Friend Function GetNewReqID() As String
        Return "FO" & HandleId & "x" & Interlocked.Increment(ReqCounter).ToString()
    End Function

    ''' <summary>The agent's version as yyyymmdd; 0 when the host did not tell it.</summary>
    Protected Function WebSGDVersion() As Integer
        Dim v As Integer = 0
        Integer.TryParse(Environment.GetEnvironmentVariable("WebSGDVersion"), v)
        Return v
    End Function

    ''' <summary>
    ''' Opens the dispatcher connection and waits, up to Timeout, until the dispatcher reports the pipe ready.
    ''' </summary>
    Protected Sub ConnectWebMode()
        If Not WebMode Then
            SetStatus(EnumStatusType.WEBMODE_NON_ATTIVO, "ConnectWebMode : modalita' web non attiva")
            Throw New Exception("CLSFW_BASE: modalita' web non attiva")
        End If
        If pSocket IsNot Nothing AndAlso pSocket.Connected Then Return

        pSocket = New CLSFW_VBRSOCKET()
        If Not pSocket.Connect() Then
            Dim reason As String = pSocket.GetStatusDescription()
            DisconnectWebMode()
            SetStatus(EnumStatusType.CLIENT_NON_CONNESSO, "ConnectWebMode : " & reason)
            Throw New Exception("CLSFW_BASE: client non connesso - " & reason)
        End If

        Dim limit As DateTime = DateTime.Now.AddMilliseconds(Timeout)
        While Not pSocket.Connected
            If DateTime.Now > limit Then
                DisconnectWebMode()
                SetStatus(EnumStatusType.TIMEOUT_CONNESSIONE, "ConnectWebMode : timeout di connessione")
                Throw New Exception("CLSFW_BASE: timeout di connessione")
            End If
            Thread.Sleep(10)
        End While
    End Sub

    Protected Sub DisconnectWebMode()
        If pSocket Is Nothing Then Return
        Try
            pSocket.Disconnect()
            pSocket.Dispose()
        Catch ex As Exception
            MOD_LOG.LogDebug("CLSFW_BASE", "DisconnectWebMode: " & ex.Message)
        End Try
        pSocket = Nothing
        SyncLock pAnswers
            pAnswers.Clear()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Sends the command and returns the agent's answer that carries the same reqID, or "" at once when
    ''' NoAnswer is set. No answer within Timeout sets TIMEOUT_RISPOSTA and throws.
    ''' </summary>
    Protected Function SendWebSGDCommand(ByVal Command As String, ByVal NoAnswer As Boolean) As String
        If pSocket Is Nothing OrElse Not pSocket.Connected Then
            SetStatus(EnumStatusType.WEBSGD_NON_CONNESSO, "SendWebSGDCommand : WebSGD non connesso")
            Throw New Exception("CLSFW_BASE: WebSGD non connesso")
        End If
        Dim reqId As String = ReadReqId(Command)
        pSocket.Send(Command)
        If NoAnswer Then Return ""

        Dim limit As DateTime = DateTime.Now.AddMilliseconds(Timeout)
        SyncLock pAnswers
            While Not pAnswers.ContainsKey(reqId)
                Dim left As Integer = CInt((limit - DateTime.Now).TotalMilliseconds)
                If left <= 0 Then
                    SetStatus(EnumStatusType.TIMEOUT_RISPOSTA, "SendWebSGDCommand : nessuna risposta per " & reqId)
                    Throw New Exception("CLSFW_BASE: timeout risposta")
                End If
                Monitor.Wait(pAnswers, left)
            End While
            Dim answer As String = pAnswers(reqId)
            pAnswers.Remove(reqId)
            Return answer
        End SyncLock
    End Function

    Private Shared Function ReadReqId(ByVal Json As String) As String
        Dim token As JToken = JObject.Parse(Json).GetValue("reqID", StringComparison.OrdinalIgnoreCase)
        Return If(token Is Nothing, "", token.ToString())
    End Function

    Private Sub pSocket_DataArrival(ByVal sender As Object, ByVal e As VBRSocketEventArgs) Handles pSocket.DataArrival
        Dim reqId As String
        Try
            reqId = ReadReqId(e.Message)
        Catch ex As Exception
            MOD_LOG.LogDebug("CLSFW_BASE", "DataArrival: messaggio non valido " & e.Message)
            Return
        End Try
        SyncLock pAnswers
            pAnswers(reqId) = e.Message
            Monitor.PulseAll(pAnswers)
        End SyncLock
    End Sub
#End Region

#Region "IDisposable"
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(ByVal disp As Boolean)
        If Not disposed Then
            If disp Then DisconnectWebMode()
        End If
        disposed = True
    End Sub
#End Region

End Class
