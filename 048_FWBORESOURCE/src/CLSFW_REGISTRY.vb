' Reads and writes Windows registry values in one of two ways: on the local machine through
' Microsoft.Win32.Registry, or, when the resource sits on the client, by sending a serialized read
' or write command over the web connection and decoding the reply. The constructor fixes Position
' from WebMode. Each public read or write starts with ResetStatus, branches on Position, and
' records caught failures with SetStatus. The remote helpers connect, send one command and
' disconnect in Finally. RaiseException decides whether a caught error is rethrown after the
' status is set.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic
Imports Microsoft.Win32.SafeHandles

<ComClass(CLSFW_REGISTRY.ClassId, CLSFW_REGISTRY.InterfaceId, CLSFW_REGISTRY.EventsId)> _
Public Class CLSFW_REGISTRY
    Inherits CLSFW_VIRTUALRESOURCE

#Region "GUIDs"

    ' These  GUIDs provide the COM identity for this class 
    ' and its COM interfaces. If you change them, existing 
    ' clients will no longer be able to access the class.
    Public Const ClassId As String = "1b14edd3-cfae-4f0f-99c1-fb7a9d4d6211"
    Public Const InterfaceId As String = "c67e2807-008d-4411-9555-a772d4ed0eec"
    Public Const EventsId As String = "0cf6531f-b6c4-44ea-b5ea-30b2b4d1df66"

#End Region

#Region "Private vars"
    Dim Value As String = ""

#End Region

#Region "Interface"
    Public Overrides ReadOnly Property WebMode() As Boolean
        Get
            Return MyBase.WebMode
        End Get
    End Property

#End Region

#Region "Constructor and destructor"

    Public Sub New()
        MyBase.New()
        Me.ResourceType = CLSFW_PUBLICENUM.EnumResourceType.REGISTRY
        ' In web mode the registry counts as client-side, so reads and writes go through
        ' ReadRemoteRegistry and WriteRemoteRegistry; otherwise they use the local registry
        ' directly.
        If MyBase.WebMode = True Then
            MyBase.Position = CLSFW_PUBLICENUM.EnumResourcePosition.CLIENT
        Else
            MyBase.Position = CLSFW_PUBLICENUM.EnumResourcePosition.SERVER
        End If
    End Sub

    Friend Sub New(ByVal pRaiseException As Boolean)
        ' MyClass.New forces this class's parameterless constructor, so ResourceType and Position
        ' are set before RaiseException.
        MyClass.New()
        Me.RaiseException = pRaiseException
    End Sub

#End Region

#Region "IDisposable support"

    Public Overloads Sub Dispose()
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

#Region "Functions"

    Public Overridable Function ReadRegistryValue(ByVal Key As String, ByVal ValueName As String) As String

        Dim oRet As String = ""

        Try

            ' Clearing the status first makes Status and StatusDescription describe only this
            ' call.
            ResetStatus()

            If Me.Position = CLSFW_PUBLICENUM.EnumResourcePosition.CLIENT Then

                Try

                    ' ReadRemoteRegistry reports a failed exchange by setting CLIENT_NON_RISPONDE
                    ' and returning an empty string rather than throwing. This catch therefore
                    ' sees only exceptions raised outside that helper's own Try.
                    oRet = ReadRemoteRegistry(Key, ValueName)

                Catch ex As Exception
                    SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                    System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.Name & " : " & _
                    System.Reflection.MethodInfo.GetCurrentMethod().Name & " : " & _
                    ex.Message)
                    If Me.RaiseException Then
                        Throw ex
                    End If
                End Try

            Else


                ' Key must begin with a registry root name such as HKEY_CURRENT_USER, and a bad
                ' root name throws into the catch below. A missing value yields the supplied
                ' default, while a missing key makes GetValue return Nothing, so the result can be
                ' Nothing.
                oRet = CType(Registry.GetValue(Key, ValueName, ""), String)

            End If

        Catch ex As Exception
            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
            System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.Name & " : " & _
            System.Reflection.MethodInfo.GetCurrentMethod().Name & " : " & _
            ex.Message)
            If Me.RaiseException Then
                Throw ex
            End If
        End Try

        ' An error that was caught and not rethrown still returns the initial empty value, so
        ' check Status to tell a failure from a genuinely empty value.
        Return oRet


    End Function

    Public Overridable Sub SetRegistryValue(ByVal Key As String, ByVal ValueName As String, ByVal Value As String)

        ResetStatus()

        If Me.Position = CLSFW_PUBLICENUM.EnumResourcePosition.CLIENT Then
            Try
                ' WriteRemoteRegistry returns False when the reply status is not 1. A
                ' communication failure throws instead and lands in the catch below.
                If Not WriteRemoteRegistry(Key, ValueName, Value) Then
                    SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                    System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.Name & " : " & _
                    System.Reflection.MethodInfo.GetCurrentMethod().Name & " : " & _
                    "Scrittura registro non riuscita")
                End If
            Catch ex As Exception
                ' This replaces the CLIENT_NON_RISPONDE status set inside WriteRemoteRegistry.
                ' After a failed exchange, StatusDescription therefore carries the helper's
                ' generic message rather than the underlying error.
                SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.Name & " : " & _
                System.Reflection.MethodInfo.GetCurrentMethod().Name & " : " & _
                ex.Message)
                If Me.RaiseException Then
                    Throw ex
                End If
            End Try
        Else
            ' The local write has no Try, so exceptions from Registry.SetValue reach the caller
            ' whatever RaiseException is, and the status stays reset.
            Registry.SetValue(Key, ValueName, Value)
        End If

    End Sub

    Public Overrides Function CopyObject() As CLSFW_VIRTUALRESOURCE
        ' The copy runs the normal constructor first, then SetPropertyFromResource copies this
        ' resource's properties onto it.
        Dim oRet As New CLSFW_REGISTRY
        oRet.SetPropertyFromResource(Me)
        Return oRet
    End Function

    Protected Function ReadRemoteRegistry(ByVal Key As String, ByVal ValueName As String) As String
        Dim oRet As String = ""
        ' The command carries this resource's Handle and a request id taken from GetNewReqID for
        ' this call.
        Dim aCmd As New CLSFW_JSONPARSER.CMD_WebSGDReadRegistry(Me.Handle, Me.GetNewReqID, Key, ValueName)
        Try
            ConnectWebMode()
            ' Connecting, sending and decoding share one Try, so a failure at any step leaves the
            ' result empty.
            oRet = CLSFW_JSONPARSER.DeserializeResponseReadReg(SendWebSGDCommand(aCmd.GetSerializedObject, False)).ret.value
        Catch ex As Exception
            ' The failure is logged and recorded as CLIENT_NON_RISPONDE but never rethrown,
            ' whatever RaiseException is.
            MOD_LOG.LogDebug("CLSFW_REGISTRY", "ERRORE COMANDO: " & ex.Message)
            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.CLIENT_NON_RISPONDE, _
                    System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.Name & " : " & _
                    System.Reflection.MethodInfo.GetCurrentMethod().Name & " : " & _
                    "Nessuna risposta dal client" & " - " & _
                    ex.Message)
        Finally
            ' Disconnecting in Finally closes the web connection after both success and failure.
            DisconnectWebMode()
            aCmd = Nothing
        End Try

        Return oRet
    End Function

    ''' <summary>
    ''' Value is an Object so that typed writes can pass non-string data; Type defaults to
    ''' NormalString for SetRegistryValue.
    ''' </summary>
    Protected Function WriteRemoteRegistry(ByVal Key As String, ByVal ValueName As String, ByVal Value As Object, Optional ByVal Type As CLSFW_PUBLICENUM.EnumRegistryType = CLSFW_PUBLICENUM.EnumRegistryType.NormalString) As Boolean
        Dim oRet As Boolean = False
        Dim aCmd As New CLSFW_JSONPARSER.CMD_WebSGDWriteRegistry(Me.Handle, Me.GetNewReqID, Key, ValueName, Value, Type)
        Try
            ConnectWebMode()
            ' Only a reply status of exactly 1 counts as success; any other status returns False
            ' without an exception.
            If CLSFW_JSONPARSER.DeserializeResponseWriteReg(SendWebSGDCommand(aCmd.GetSerializedObject, False)).status = 1 Then
                oRet = True
            End If
        Catch ex As Exception
            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.CLIENT_NON_RISPONDE, _
                    System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.Name & " : " & _
                    System.Reflection.MethodInfo.GetCurrentMethod().Name & " : " & _
                    "Nessuna risposta dal client" & " - " & _
                    ex.Message)
            ' After setting the status the helper throws a new plain Exception without the
            ' original as inner exception, so each caller must catch it.
            Throw New Exception("Resource Registry: Nessuna Risposta dal Client")
        Finally
            DisconnectWebMode()
            aCmd = Nothing
        End Try

        Return oRet
    End Function


    Public Overridable Sub SetRegistryValueByType(ByVal Key As String, ByVal ValueName As String, ByVal Value As Object, ByVal Type As CLSFW_PUBLICENUM.EnumRegistryType)
        ResetStatus()
        If Me.Position = CLSFW_PUBLICENUM.EnumResourcePosition.CLIENT Then
            Try
                If Not WriteRemoteRegistry(Key, ValueName, Value, Type) Then
                    SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                    System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.Name & " : " & _
                    System.Reflection.MethodInfo.GetCurrentMethod().Name & " : " & _
                    "Scrittura registro non riuscita")
                End If
            Catch ex As Exception
                SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.Name & " : " & _
                System.Reflection.MethodInfo.GetCurrentMethod().Name & " : " & _
                ex.Message)
                If Me.RaiseException Then
                    Throw ex
                End If
            End Try
        Else
            ' CType converts by underlying number, so each EnumRegistryType member is written as
            ' the RegistryValueKind with the same value. As in SetRegistryValue, this local write
            ' is not wrapped in a Try.
            Registry.SetValue(Key, ValueName, Value, CType(Type, RegistryValueKind))
        End If
    End Sub



#End Region

#Region "Overrides"

    Public Overrides ReadOnly Property Status() As CLSFW_PUBLICENUM.EnumStatusType
        Get
            Return pStatus.code
        End Get
    End Property

    Public Overrides ReadOnly Property StatusDescription() As String
        Get
            Return pStatus.description
        End Get
    End Property

    Public Overrides ReadOnly Property CloudMode() As Boolean
        Get
            Return MyBase.CloudMode
        End Get
    End Property

#End Region

End Class
