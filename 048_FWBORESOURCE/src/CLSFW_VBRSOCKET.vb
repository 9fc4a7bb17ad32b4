' Connects the process to a dispatcher and exchanges newline-terminated JSON text with it; the
' host, port and pipe name all come from a session id read from the environment. Connect opens an
' outbound named pipe, then a websocket, and falls back to a plain TCP socket that a background
' thread reads. It registers by sending the session id, and Connected only turns True later, when
' the dispatcher answers with a system/pipe_ready message. Lines arriving on either socket go
' through HandleClientRequest, which raises DataArrival for every action except "system". Errors
' are kept in a first-error-wins status, which is cleared at the start of Connect, Send and
' Disconnect.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Net.Sockets
Imports Newtonsoft
Imports System.Text
Imports System.IO.Pipes
Imports System.Threading
Imports Newtonsoft.Json.Linq

<ComVisible(False)>
Public Class CLSFW_VBRSOCKET
    Inherits CLSFW_PUBLICENUM
    Implements IDisposable

    Public Enum LibVbrErrCode
        OK
        ErConnection
        ErSend
        ErReceive
        ErParsingJSON
        ErGetDeskName
        ErTimeOut
        ErRunThread
        ErUnKnow
    End Enum

    ''' <summary>
    ''' Last error code and text. SetStatus fills it, ResetStatus clears it and GetStatusDescription
    ''' exposes the text.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Protected Structure StatusStructure
        Public code As EnumStatusType
        Public description As String
    End Structure

    Private Const UOI_NAME As Integer = 2
    Private pipeClient As NamedPipeClientStream
    Protected Friend Event DataArrival(ByVal sender As Object, ByVal e As VBRSocketEventArgs)
    Private Const Timeout As Integer = 60000
    ''' <summary>
    ''' True only when the WEBRender environment variable is exactly "1". Without it no desk name,
    ''' host or port is loaded, so Connect returns False.
    ''' </summary>
    Dim mWebMode As Boolean = False
    Private mConnected As Boolean = False
    Private mThread As Thread
    ''' <summary>
    ''' Auto-reset event that works as the stop signal for the RunReceive thread. Disconnect sets
    ''' it, and Dispose closes it.
    ''' </summary>
    Private ReceiveHandle As EventWaitHandle
    Private mReceiveThread As Thread
    ''' <summary>
    ''' Session id that also serves as the pipe name and the pipe_id sent at registration. It is
    ''' parsed for the dispatcher host and port.
    ''' </summary>
    Private mDeskName As String
    Protected disposed As Boolean = False
    Dim mHostIP As String
    Dim mHostPort As Integer
    Dim WithEvents mSocket As apd.Socket.Client.WebSocketClientConnection
    Dim mStdSocket As Socket
    ''' <summary>
    ''' True while the websocket transport is in use. ConnectSocket clears it after falling back to
    ''' plain TCP, and it then decides the send path, whether a receive thread starts and which
    ''' socket Disconnect closes.
    ''' </summary>
    Dim isCompressed As Boolean = True
    Protected pStatus As StatusStructure
    ''' <summary>
    ''' Set only when ConnectPipe's connect succeeds, and cleared by Disconnect. Send uses the pipe
    ''' only while this is True.
    ''' </summary>
    Private _piepConnected As Boolean

    ''' <summary>
    ''' Restituisce lo stato della connessione 
    ''' </summary>
    Public ReadOnly Property Connected() As Boolean
        Get
            Return mConnected
        End Get
    End Property

    ''' <summary>
    ''' Restituisce se in uso da browser web 
    ''' </summary>
    Public ReadOnly Property WebMode() As Boolean
        Get
            Return mWebMode
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when VBRSessionID is not set; the constructor's parsers then fall back to
    ''' their defaults.
    ''' </summary>
    Private Function GetDesktopName() As String
        Dim DeskName As String = ""

        Try

            'Recupero l'id della sessione attiva come impostato da ex GAFrameWork
            DeskName = Environment.GetEnvironmentVariable("VBRSessionID")
        Catch ex As Exception
            SetStatus(EnumStatusType.VBRSOCKET_IMPOSSIBILE_OTTENERE_NOMEDESKTOP, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & "Impossibile Ottenere il Nome del Desktop - " & ex.Message)
            Throw New Exception("Impossibile Ottenere il Nome del Desktop")
        End Try

        Return DeskName
    End Function

    ''' <summary>
    ''' Takes the text after the last "__" as the port. For example, "desk-HOST__9000" gives 9000.
    ''' It keeps 9991 when "__" is missing or at index 0, when the tail is not an integer, or when
    ''' DeskName is Nothing, because the exception is swallowed.
    ''' </summary>
    Private Function GetDispatcherTcpPort(ByVal DeskName As String) As Integer
        Dim Port As Integer = 9991
        Try
            Dim idx As Integer = DeskName.LastIndexOf("__", StringComparison.OrdinalIgnoreCase)
            If idx > 0 Then
                Dim n As Integer = CInt(DeskName.Substring(idx + 2))
                Port = n
            End If
        Catch
            'Se fallisce comunque ritorno la porta Dispatcher Web predefinita
        End Try
        Return Port
    End Function

    ''' <summary>
    ''' Only in web mode are the desk name, port and IP resolved, in that order. A failure is
    ''' recorded in the status and logged rather than thrown, and it leaves the later fields unset.
    ''' </summary>
    Public Sub New()

        'Check if we are in WebMode WEBRender = 1
        mWebMode = IIf(Environment.GetEnvironmentVariable("WEBRender") = "1", True, False)

        If mWebMode Then

            Try
                'Get the DeskName
                mDeskName = GetDesktopName()

                'Get the Dispatcher Port
                mHostPort = GetDispatcherTcpPort(mDeskName)

                'Get the host IP address
                mHostIP = GetDispatcherTcpIP(mDeskName)
            Catch ex As Exception
                SetStatus(EnumStatusType.VBRSOCKET_IMPOSSIBILE_OTTENERE_INDIRIZZO_PORTA, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & "Impossibile stabilire la indirizzo e/o porta - " & ex.Message)
                LogDebug("CLSFW_VBSOCKET", "NEW: Impossibile stabilire la indirizzo e/o porta")
            End Try
        End If

        LogDebug("VBRSocket", "NEW")
    End Sub

    ''' <summary>
    ''' Returns True if either transport is open after registering. The dispatcher's pipe_ready
    ''' reply arrives asynchronously on the receive path, so Connected may still be False when this
    ''' returns. Every exception ends up as False with a status set.
    ''' </summary>
    Public Function Connect() As Boolean
        Try
            LogDebug("VBRSocket", "Connect")

            'Check if we have the Desktop name
            If String.IsNullOrEmpty(mDeskName) Then
                'Cannot retrieve the Desktop name
                pStatus.description = "Desktop Name non valorizzato, impossibile avviare connessione!!"
                LogDebug("CLSFW_VBRSOCKET", "Desktop Name non valorizzato, impossibile avviare connessione!!")
                Return False
            End If

            'Clear status 
            Call ResetStatus()

            ' Skips reconnecting when the dispatcher has already confirmed the connection in web
            ' mode, or when an earlier socket is still open.
            If CheckIfConnect() OrElse (mSocket IsNot Nothing AndAlso ((Not mSocket.Closed) Or mStdSocket.Connected)) Then
                Return True
            End If

            Try
                ' A pipe failure is only logged inside ConnectPipe, so the socket connection still
                ' goes ahead without the pipe.
                Me.ConnectPipe()

                ' Reset before each attempt, so a fallback from an earlier call does not stick.
                isCompressed = True
                Me.ConnectSocket()
            Catch ex As Exception
                Throw New Exception(ex.Message)
            End Try

            ' Only the plain TCP socket needs a polling thread. The websocket delivers data
            ' through its ConnectionRead event instead.
            If isCompressed = False Then
                mStdSocket.Blocking = False

                ReceiveHandle = New EventWaitHandle(False, EventResetMode.AutoReset)
                mReceiveThread = New System.Threading.Thread(AddressOf RunReceive)
                mReceiveThread.Start()
            End If

            ' Registration message carrying the session id and a filter. Its failure throws into
            ' the outer Catch, so Connect returns False.
            SendToSocket("{""pipe_id"":""" & mDeskName & """, ""filter"":""(websgd)""}")
            LogDebug("CLSFW_VBRSOCKET", "Connect - Socket: " & (Not mSocket.Closed).ToString & " StdSocket: " & mStdSocket.Connected.ToString)

            ' Records a description when both sockets are closed, without changing the status
            ' code.
            If mSocket.Closed And Not mStdSocket.Connected Then
                pStatus.description = "CLSFW_VBRSOCKET: Connect - Socket chiuso"
            End If

            'Return true if the connection is successfully connected
            Return (Not mSocket.Closed) Or (mStdSocket.Connected)
        Catch ex As Exception
            pStatus.description = "CLSFW_VBRSOCKET: Connect - " & ex.Message
            SetStatus(EnumStatusType.ERRORE_SCONOSCIUTO, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Tries the websocket first, passing the host, port, path "/" and the "apdsocket" and
    ''' "permessage-deflate" strings. If Start returns False it connects the plain TCP socket to the
    ''' same host and port. Both socket objects are created either way, so later checks can read
    ''' mStdSocket.Connected.
    ''' </summary>
    Private Sub ConnectSocket()

        Try


            mSocket = New apd.Socket.Client.WebSocketClientConnection()
            mStdSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)

            LogDebug("", String.Format("VBRSocket: start websocket connection to APD Server{0}:{1}", mHostIP, mHostPort))
            If Not mSocket.Start(mHostIP, mHostPort.ToString, "/",
                            False,
                            "-", "apdsocket", "permessage-deflate") Then
                LogDebug("VBRSocket:  errore in start comunicazione compressa con APD server, tento connessione standard", "")

                Try
                    'socket declaration and connection
                    mStdSocket.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
                    mStdSocket.Connect(mHostIP, CInt(mHostPort))

                    ' Set only after a successful TCP connect, so a failed fallback leaves
                    ' isCompressed True and throws.
                    isCompressed = False
                Catch ex As Exception
                    SetStatus(EnumStatusType.VBRSOCKET_IMPOSSIBILE_OTTENERE_CONNESSIONE_SOCKET, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & "Impossibile stabilire la connessione via socket - " & ex.Message)
                    Throw ex

                End Try
            End If

        Catch ex As Exception
            SetStatus(EnumStatusType.VBRSOCKET_IMPOSSIBILE_OTTENERE_CONNESSIONE_SOCKET, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & "Impossibile stabilire la connessione via socket - " & ex.Message)
            ' Wraps every failure in a new exception carrying the original message, after the
            ' status has been recorded.
            Throw New Exception("VBRSocket: Impossibile stabilire la connessione via socket: " & ex.Message)

        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' Managed cleanup runs only when disp is True. The receive thread is then given one second to
    ''' end after Disconnect signals it, and is aborted otherwise. When no thread was started, the
    ''' resulting exception is swallowed.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disp As Boolean)
        If Not disposed Then

            If disp Then
                Call Disconnect()
                If Not ReceiveHandle Is Nothing Then
                    ReceiveHandle.Close()
                End If
            End If

            ReceiveHandle = Nothing

            Try
                If Not mReceiveThread.Join(1000) Then mReceiveThread.Abort()
            Catch ex As Exception

            End Try

            mReceiveThread = Nothing
            mSocket = Nothing
            mThread = Nothing
        End If
        ' Set outside the If, so repeated calls are no-ops.
        disposed = True
    End Sub

    ''' <summary>
    ''' Signals the receive thread first, then closes only the transport chosen by isCompressed,
    ''' then the pipe. It always ends by returning mConnected, which is then False.
    ''' </summary>
    Public Function Disconnect() As Boolean
        If ReceiveHandle IsNot Nothing Then ReceiveHandle.Set()

        ' Returns at once only when nothing is open and the dispatcher never confirmed the connection.
        If Not mConnected AndAlso Not _piepConnected AndAlso (mSocket Is Nothing OrElse (mSocket.Closed AndAlso Not mStdSocket.Connected)) Then Return mConnected

        Call ResetStatus()

        Try
            If isCompressed Then
                ' Closes the websocket with a 1000 argument; the plain socket is closed directly.
                mSocket.Close(1000)
            Else
                mStdSocket.Close()
            End If
            LogDebug("VBRSocket", "Disconnected")
        Catch ex As Exception
            SetStatus(EnumStatusType.VBRSOCKET_ERRORE_DISCONNESSIONE, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & "Errore di disconnession - " & ex.Message)
            LogDebug("CLSFW_VBRSOCKET", "Errore di chiusura socket: " & ex.Message)
        End Try

        ' The pipe is closed only when it was opened, and close errors are logged without touching
        ' the status.
        If _piepConnected Then
            Try
                pipeClient.Close()
                pipeClient = Nothing
            Catch p_Ex As Exception
                LogDebug("CLSFW_VBRSOCKET", "Errore di chiusura pipe: " & p_Ex.Message)
            End Try
        End If

        _piepConnected = False
        mConnected = False

        Return mConnected

    End Function

    ''' <summary>
    ''' Clears the status, picks a transport and sends. Failures are recorded and rethrown to the
    ''' caller.
    ''' </summary>
    Public Sub Send(ByVal message As String)
        Try
            'Pulisco eventuali stati di errore 
            Call ResetStatus()

            ' The pipe is chosen only when it is open and either the dispatcher is on loopback or
            ' the link is plain TCP. In every other case the message goes to the socket.
            If (mHostIP.Equals("127.0.0.1", StringComparison.InvariantCultureIgnoreCase) Or Not isCompressed) And _piepConnected Then
                SendToPipe(message)
            Else
                SendToSocket(message)

            End If
        Catch ex As Exception
            LogDebug("CLSFW_VBRSOCKET", "Send Error: " & ex.Message)
            SetStatus(EnumStatusType.ERRORE_SCONOSCIUTO, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Writes the message as ASCII followed by LF and a NUL byte. Encoding.ASCII turns non-ASCII
    ''' characters into "?". It returns 1 on failure instead of throwing, and Send ignores the
    ''' result.
    ''' </summary>
    Private Function SendToPipe(ByVal message As String) As Integer

        Dim RetCode As Integer = 0

        Try

            Dim writer(message.Length + 1) As Byte
            writer = System.Text.Encoding.ASCII.GetBytes(message + vbLf + vbNullChar)

            pipeClient.Write(writer, 0, writer.Length)

        Catch ex As Exception
            RetCode = 1
            LogDebug("CLSFW_VBRSOCKET", "Errore su send in Pipe: " & ex.Message)
        End Try

        Return RetCode

    End Function


    ''' <summary>
    ''' The websocket path sends text with a trailing LF. The TCP path sends the same text as ASCII
    ''' bytes. Both record a status and throw a generic exception on failure.
    ''' </summary>
    Private Sub SendToSocket(ByVal message As String)
        If isCompressed Then

            ' A closed websocket is reported before any send is attempted.
            If mSocket.Closed Then
                SetStatus(EnumStatusType.VBRSOCKET_IMPOSSIBILE_INVIARE_DATI, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & "Connessione chiusa, impossibile inviare i dati")
                Throw New Exception("VBRSocket: Connessione chiusa, impossibile inviare i dati")
            End If

            Try
                mSocket.SendText(message + vbLf)

            Catch ex As Exception
                SetStatus(EnumStatusType.VBRSOCKET_IMPOSSIBILE_INVIARE_DATI, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & "Impossibile inviare dati - " & ex.Message)
                Throw New Exception("VBRSocket: Impossibile inviare dati")

            End Try
        Else
            Dim writer(message.Length + 1) As Byte
            writer = System.Text.Encoding.ASCII.GetBytes(message + vbLf)

            Try
                ' Switches to blocking so the send waits for the data to be taken, then restores
                ' the non-blocking mode that the Poll/Receive loop relies on.
                mStdSocket.Blocking = True
                mStdSocket.Send(writer, writer.Length, SocketFlags.None)
                mStdSocket.Blocking = False
            Catch ex As Exception
                SetStatus(EnumStatusType.VBRSOCKET_IMPOSSIBILE_INVIARE_DATI, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & "Impossibile inviare dati - " & ex.Message)
                Throw New Exception("VBRSocket: Impossibile inviare dati")
            End Try
        End If

    End Sub

    ''' <summary>
    ''' True only in web mode after pipe_ready has been received.
    ''' </summary>
    Private Function CheckIfConnect() As Boolean


        If Not mWebMode Then Return False


        Return mConnected
    End Function
    ''' <summary>
    ''' Runs until ReceiveHandle is signalled, checking it every millisecond. Each pass polls for up
    ''' to 100 ms and then reads. Text up to the last LF is split into lines, and the rest stays in
    ''' PartialData. For example, "a\nb" handles "a" and keeps "b". Leftover data forces another
    ''' read even without poll readiness.
    ''' </summary>
    Private Sub RunReceive()
        Dim PartialData As String = ""
        Dim Data As String = ""
        Try
            While Not ReceiveHandle.WaitOne(1)
                Try
                    If mStdSocket.Poll(100000, SelectMode.SelectRead) Or PartialData.Length > 0 Then
                        PartialData &= Receive()
                        Try
                            If PartialData.Length > 0 Then

                                Dim idx As Integer = PartialData.LastIndexOf(vbLf) + 1
                                If idx > 0 Then
                                    Data = PartialData.Substring(0, idx)
                                    PartialData = PartialData.Remove(0, idx)
                                End If
                            Else
                                'Disconnected
                                LogDebug("VBRSocket", "SocketAsync read zeroes from: " & mStdSocket.RemoteEndPoint.ToString)
                                ReceiveHandle.Set()

                            End If

                            If Data <> "" Then
                                Dim Lines = Data.Split(vbLf)
                                Dim Line1 As String
                                For Each Line1 In Lines
                                    Line1 = Line1.Replace(vbLf, "").Replace(vbCr, "")
                                    If Line1 <> "" Then
                                        Try
                                            ' Exceptions from one line are swallowed, so a bad
                                            ' message does not stop the following lines or the
                                            ' thread.
                                            HandleClientRequest(Line1)
                                        Catch
                                        End Try
                                    End If
                                Next
                                Data = ""
                            End If
                        Catch


                        End Try
                    End If
                Catch ex As Exception
                    SetStatus(EnumStatusType.ERRORE_SCONOSCIUTO, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
                    ' Rethrows to the outer Catch, which swallows it and ends the thread.
                    Throw New Exception(ex.Message)
                End Try


            End While
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Allocates Available + 1 bytes, since VB array bounds are inclusive, and decodes them as
    ''' ASCII. A SocketException with code 10035 gives an empty string. Other socket errors are
    ''' recorded and rethrown, but the outer Catch swallows them, so the caller always gets a
    ''' string.
    ''' </summary>
    Private Function Receive() As String
        Dim bytesRec As Integer
        Dim ReturnValue As String = ""

        Try
            Dim Buffer(mStdSocket.Available) As Byte
            Try

                bytesRec = mStdSocket.Receive(Buffer)

                'Conversione del messaggio ricevuto in stringa
                ReturnValue = System.Text.Encoding.ASCII.GetString(Buffer, 0, bytesRec)

            Catch ex As SocketException
                If ex.ErrorCode <> 10035 Then
                    SetStatus(EnumStatusType.VBRSOCKET_ERRORE_RICEZIONE_DATI, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & "Errore nella ricezione dei dati -  " & ex.Message)

                    LogDebug("VBRSocket", "Receive error: " + ex.Message)

                    Throw New Exception("VBRSocket: Errore nella ricezione dei dati: " & ex.Message)

                End If
            End Try
        Catch
        End Try


        Return ReturnValue
    End Function


    ''' <summary>
    ''' Parses one line as a JSON object. An "action" of "system" with "status" "pipe_ready" marks
    ''' the connection as confirmed. Any other action is forwarded unchanged through DataArrival.
    ''' Parse or handler errors are recorded and rethrown.
    ''' </summary>
    Private Sub HandleClientRequest(ByVal Message As String)

        Try
            LogDebug("VBRSocket", "HandleClientRequest: " + Message)

            Dim myJSON As JObject = JObject.Parse(Message)
            Dim Command As String = myJSON.Value(Of String)("action")

            If Command = "system" Then

                If myJSON.Value(Of String)("status") = "pipe_ready" Then
                    mConnected = True
                End If
                ' A "nopipe" status is recognised but changes no state.
                If myJSON.Value(Of String)("status") = "nopipe" Then

                End If
            Else

                Dim e As VBRSocketEventArgs = New VBRSocketEventArgs()
                e.Message = Message

                RaiseEvent DataArrival(Me, e)

            End If
        Catch ex As Exception
            LogDebug("HandleClientRequest", "Errore: " + ex.Message)
            SetStatus(EnumStatusType.ERRORE_SCONOSCIUTO, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            Throw ex
        End Try


    End Sub

    ''' <summary>
    ''' Takes the text between the last "-" and the last "__" as the host. For example,
    ''' "desk-HOST__9000" gives "HOST". With no "-" it keeps 127.0.0.1. A missing "__", or one that
    ''' comes before the last "-", gives a negative length, and the swallowed exception also leaves
    ''' 127.0.0.1.
    ''' </summary>
    Private Function GetDispatcherTcpIP(ByVal DeskName As String) As String
        Dim ip As String = "127.0.0.1"

        Try
            Dim idx As Integer = DeskName.LastIndexOf("-", StringComparison.OrdinalIgnoreCase) + 1
            Dim idx2 As Integer = DeskName.LastIndexOf("__", StringComparison.OrdinalIgnoreCase)
            If idx > 0 Then
                Dim IpadToCreate As String = DeskName.Substring(idx, idx2 - idx)

                ip = IpadToCreate
            End If
        Catch
            'Se fallisce comunque ritorno l'indirizzo Dispatcher predefinito
        End Try

        Return ip

    End Function
    Protected Sub ResetStatus()
        With pStatus
            .code = EnumStatusType.OK
            .description = ""

        End With

    End Sub
    ''' <summary>
    ''' Only writes when the status is still OK, so the first error is kept until ResetStatus, and
    ''' later errors in the same operation are lost.
    ''' </summary>
    Protected Sub SetStatus(ByVal code As EnumStatusType, Optional ByVal description As String = "")

        If IsStatusOk() Then
            With Me.pStatus
                .code = code
                .description = description
            End With
        End If

    End Sub
    Protected Function IsStatusOk() As Boolean
        Return Me.pStatus.code = EnumStatusType.OK
    End Function
    ''' <summary>
    ''' Opens an outbound-only named pipe on the dispatcher host, named after the session id,
    ''' waiting up to 3000 ms. Failures are only logged and leave _piepConnected False.
    ''' </summary>
    Private Sub ConnectPipe()
        Try
            pipeClient = New NamedPipeClientStream(mHostIP,
                                                    mDeskName,
                                                    PipeDirection.Out,
                                                    PipeOptions.None)

            pipeClient.Connect(3000)
            _piepConnected = True

        Catch ex As Exception
            LogDebug("CLSFW_VBRSCKET", "ConnectPipe Errore: " & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Websocket text received after the last LF, kept until the rest of its line arrives.
    ''' </summary>
    Dim m As String
    ''' <summary>
    ''' Appends each text frame decoded as UTF-8. It hands every complete non-empty line to
    ''' HandleClientRequest and keeps any trailing partial line in m. Unlike RunReceive, an
    ''' exception from a line leaves this handler.
    ''' </summary>
    Private Sub mSocket_ConnectionRead(aConnection As apd.Socket.Client.WebSocketConnection, aFinal As Boolean, aRes1 As Boolean, aRes2 As Boolean, aRes3 As Boolean, aCode As Integer, aData As IO.MemoryStream) Handles mSocket.ConnectionRead
        'Receive data
        If aCode = 1 Then
            '1 = Text
            m &= System.Text.Encoding.UTF8.GetString(aData.ToArray())

            Dim idx As Integer = m.LastIndexOf(vbLf, StringComparison.Ordinal) + 1

            If idx > 0 Then
                Dim Data() As String = m.Substring(0, idx).Split(vbLf)
                m = m.Remove(0, idx)


                For Each Line1 In (From l In Data Let t = l.Replace(vbLf, "").Replace(vbCr, "") Where t <> "" Select t)
                    HandleClientRequest(Line1)
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only logs the close reason. The connection flags stay unchanged until Disconnect.
    ''' </summary>
    Private Sub mSocket_ConnectionClose(aConnection As apd.Socket.Client.WebSocketConnection, aCloseCode As Integer, aCloseReason As String, aClosedByPeer As Boolean) Handles mSocket.ConnectionClose

        LogDebug("VBRSocket: Connection closed to APD server, reason: ", aCloseReason)

    End Sub


    Protected Friend Function GetStatusDescription() As String
        Return Me.pStatus.description
    End Function


End Class
