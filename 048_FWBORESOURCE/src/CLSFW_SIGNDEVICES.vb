' Manages a collection of signing devices and runs sign, device-list and version requests through
' an inherited web command channel. Sign, GetDevices and FC_GetVersion follow the same sequence:
' build a command with Handle and a new request ID, call ConnectWebMode, send the serialized
' command with SendWebSGDCommand, read the JSON "status" field, then call DisconnectWebMode. A
' status of "1" means success, and the reply body is then deserialized. Any other value is
' deserialized as an error whose msg becomes the exception text. Settings stored by AddParameter
' stay in Params and go with every Sign call, while GetCertificates and OnlyLocal shape each
' GetDevices request.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports FWBO_RESOURCE.CLSFW_JSONPARSER
Imports FWBO_RESOURCE.CLSFW_PUBLICENUM

<ComClass(CLSFW_SIGNDEVICES.ClassId, CLSFW_SIGNDEVICES.InterfaceId, CLSFW_SIGNDEVICES.EventsId)>
Public Class CLSFW_SIGNDEVICES
    Inherits CLSFW_RESOURCESCOLLECTION

    Public Const ClassId As String = "8891a9f8-a110-4a82-a286-fbf8cd603550"
    Public Const InterfaceId As String = "d041cac5-4b1a-4897-b90d-64edcb3e5221"
    Public Const EventsId As String = "2d568f51-9536-4dab-848c-4ee2fd407b2b"

    ''' <summary>
    ''' Built once in the constructor and filled key by key through AddParameter; values persist
    ''' across Sign calls until overwritten.
    ''' </summary>
    Private Params As ParameterSignParams
    Public Enum SignMode
        fc_multifile = 0
        fc_single = 1
    End Enum

    Public Enum SignMethod
        fc_action_sign = 0
        fc_action_signandtimestamp = 1
        fc_action_countersign = 2
        fc_action_timestamp = 3
    End Enum

    Public Enum SignParams
        ReaderName = 0
        PinCode = 1
        LogFileName = 2
        OverwriteLog = 3
        UsernameRS = 4
        PasswordRS = 5
        OtpRSId = 6
        OtpRS = 7
    End Enum

    Public Sub New()
        Try
            ' If creating the parameter holder throws, the exception is swallowed and construction
            ' still completes.
            Params = New ParameterSignParams()
        Catch
        End Try
    End Sub

    Default Public Shadows ReadOnly Property Item(index As Integer) As CLSFW_SIGNDEVICE
        Get
            ' Shadows the untyped base indexer so callers get a device directly; an element of
            ' another type in the base list would fail this cast with InvalidCastException.
            Return CType(MyBase.Item(index), CLSFW_SIGNDEVICE)
        End Get
    End Property

    'Add single Element
    Public Shadows Sub Add(Element As CLSFW_SIGNDEVICE)
        MyBase.Add(Element)
    End Sub

    'Remove item
    Public Overrides Sub Remove(index As Integer)
        MyBase.Remove(index)
    End Sub

    'Clear list
    Public Overrides Sub Clear()
        MyBase.Clear()
    End Sub

    ''' <summary>
    ''' Service identifier that lets a remote device pass the GetDevices filter; compared by exact
    ''' string equality.
    ''' </summary>
    Private Const FC_FIRMA_AUTOMATICA = "com.namirial.ca.automaticsign"

    Public Overrides ReadOnly Property Count() As Integer
        Get
            Return MyBase.Count()
        End Get
    End Property

    Public Overloads Sub Dispose()

        ' Calls the inherited Dispose(Boolean) overload, then skips finalization because cleanup
        ' has already run.
        Dispose(True)

        GC.SuppressFinalize(Me)

    End Sub

    Public Sub AddParameter(type As SignParams, value As String)

        ' Setting the same key again overwrites the earlier value. A SignParams value with no Case
        ' here is ignored without error.
        Select Case type

            Case SignParams.ReaderName

                Params.ReaderName = value

            Case SignParams.PinCode

                Params.Pin = value

            Case SignParams.OverwriteLog

                ' Short.Parse accepts only integer text in the Int16 range, so "1" stores 1 while
                ' "yes" throws FormatException and "40000" throws OverflowException, leaving the
                ' field unchanged.
                Params.OverwriteLog = Short.Parse(value)

            Case SignParams.LogFileName

                Params.LogFileName = value

            Case SignParams.UsernameRS

                Params.UsernameRS = value

            Case SignParams.PasswordRS

                Params.PasswordRS = value

            Case SignParams.OtpRS

                Params.OtpRS = value

            Case SignParams.OtpRSId

                Params.OtpRSId = value

        End Select

    End Sub

    Public Function GetVersion() As String

        ' Delegates to FC_GetVersion, which performs the full connect, send, parse and disconnect
        ' round trip.
        Return FC_GetVersion()

    End Function

    ''' <summary>
    ''' Returns True when the reply status is the text "1"; an unreadable reply or an error status
    ''' is turned into an exception after the connection has been closed.
    ''' </summary>
    Public Function Sign(filename As String, mode As SignMode, method As SignMethod) As Boolean

        Dim webresponse As String
        Dim response = New WebSGDResponseSignGetDevices()
        Dim responseerr = New WebSGDResponseSignError()
        Dim responsestring As String = ""
        Dim status As EnumStatusType = EnumStatusType.OK
        Dim errstring As String = ""
        Dim ret As Boolean = False

        ' The command captures the current Params at this point, so parameters must be added
        ' before calling Sign.
        Dim cmd As New CMD_WebSGDSign(Handle, GetNewReqID(), method, mode, filename, Params)

        'Se non siamo in webmode, tenta di connettersi
        Try

            ' The inline comment says a connection is attempted only when not already in web mode;
            ' DisconnectWebMode below pairs with it.
            ConnectWebMode()

            webresponse = SendWebSGDCommand(cmd.GetSerializedObject(), False)

            LogDebug("CLSFW_SIGNDEVICES", "Sign: SendWebSGDCommand--> method=" + method.ToString() + " mode=" + mode.ToString())
            LogDebug("CLSFW_SIGNDEVICES", "Sign: response-->" + webresponse)

            'test json response
            Try

                ' For a missing "status" key the JObject indexer returns Nothing and ToString
                ' throws; non-JSON text makes Parse throw. Both cases fall into the catch and
                ' count as a read error.
                responsestring = Newtonsoft.Json.Linq.JObject.Parse(webresponse).Item("status").ToString()

                If responsestring <> "1" Then

                    ' Only the error shape is deserialized here; its ret.msg feeds both the log
                    ' and the exception raised later.
                    responseerr = DeserializeResponseSignError(webresponse)

                Else

                    ret = True

                End If

            Catch ex As Exception

                LogDebug("CLSFW_SIGNDEVICES", "Sign: CLSFW_JSONPARSER.DeserializeResponse= " + ex.Message)

                ' Records the failure instead of throwing at once, so DisconnectWebMode still runs
                ' before the Select below raises it.
                status = EnumStatusType.SIGN_ERRORE_LETTURA_RISPOSTA_WEBSGD
                errstring = ex.Message

            End Try

            ' Reached only when parsing succeeded but the status was not "1", which means
            ' responseerr holds the deserialized error.
            If status = 0 AndAlso responsestring <> "1" Then


                'Legge errore
                LogDebug("CLSFW_SIGNDEVICES", "Sign: WebSGDResponseErr.msg= " + responseerr.ret.msg)

                status = EnumStatusType.SIGN_RISPOSTA_ERRORE_STATUS_1


            End If

            'Chiude la connession Socket se non è in webmode
            DisconnectWebMode()

        Catch ex As Exception

            ' Failures from connecting, sending or logging reach here. The connection is closed
            ' and replaced by a generic "no response from client" exception, and the original
            ' message goes only to the log.
            DisconnectWebMode()
            LogDebug("CLSFW_SIGNDEVICES", "Sign: Exception= " + ex.Message)

            status = EnumStatusType.CLIENT_NON_RISPONDE

            Throw New Exception("Resource Sign: Nessuna Risposta dal Client")

        End Try

        ' Deferred errors are raised here, after the connection has been closed on every path.
        Select Case status

            Case EnumStatusType.SIGN_ERRORE_LETTURA_RISPOSTA_WEBSGD

                Throw New Exception("Resource Sign: Errore lettura risposta WebSGD. " + errstring)

            Case EnumStatusType.SIGN_RISPOSTA_ERRORE_STATUS_1

                Throw New Exception("Resource Sign: " + responseerr.ret.msg)


        End Select

        Sign = ret


    End Function

    Public Sub GetDevices()

        ' bGetCertificates and bOnlyLocal are read when the command is built, so those properties
        ' must be set before calling GetDevices.
        Dim cmd As New CMD_WebSGDSignGetDevices(Handle, GetNewReqID(), bGetCertificates, bOnlyLocal)
        Dim webresponse As String
        Dim response = New WebSGDResponseSignGetDevices()
        Dim responseerr = New WebSGDResponseSignError()
        Dim responsestring As String = ""
        Dim status As EnumStatusType = EnumStatusType.OK
        Dim errstring As String = ""

        'Se non siamo in webmode, tenta di connettersi
        Try

            ConnectWebMode()

            webresponse = SendWebSGDCommand(cmd.GetSerializedObject(), False)

            ' The command is serialized a second time only to be logged.
            LogDebug("CLSFW_SIGNDEVICES", "GetDevices: SendWebSGDCommand-->" + cmd.GetSerializedObject().ToString())
            LogDebug("CLSFW_SIGNDEVICES", "GetDevices: response-->" + webresponse)

            'test json response
            Try

                responsestring = Newtonsoft.Json.Linq.JObject.Parse(webresponse).Item("status").ToString()

                If responsestring <> "1" Then

                    responseerr = DeserializeResponseSignError(webresponse)

                Else

                    ' Only a "1" status deserializes the device list; the empty response created
                    ' above is otherwise left unused.
                    response = DeserializeResponseSignGetDevices(webresponse)

                End If

            Catch ex As Exception

                LogDebug("CLSFW_SIGNDEVICES", "GetDevices: CLSFW_JSONPARSER.DeserializeResponse= " + ex.Message)

                status = EnumStatusType.SIGN_ERRORE_LETTURA_RISPOSTA_WEBSGD
                errstring = ex.Message

            End Try

            If status = 0 AndAlso responsestring <> "1" Then


                'Legge errore
                LogDebug("CLSFW_SIGNDEVICES", "GetDevices: WebSGDResponseErr.msg= " + responseerr.ret.msg)

                status = EnumStatusType.SIGN_RISPOSTA_ERRORE_STATUS_1


            End If

            'Chiude la connession Socket se non è in webmode
            DisconnectWebMode()

        Catch ex As Exception

            DisconnectWebMode()
            LogDebug("CLSFW_SIGNDEVICES", "GetDevices: Exception= " + ex.Message)

            status = EnumStatusType.CLIENT_NON_RISPONDE

            Throw New Exception("Resource GetDevices: Nessuna Risposta dal Client")

        End Try

        Select Case status

            Case EnumStatusType.SIGN_ERRORE_LETTURA_RISPOSTA_WEBSGD

                Throw New Exception("Resource GetDevices: Errore lettura risposta WebSGD. " + errstring)

            Case EnumStatusType.SIGN_RISPOSTA_ERRORE_STATUS_1

                Throw New Exception("Resource GetDevices: " + responseerr.ret.msg)

            ' Devices are added only on the OK path. The collection is not cleared first, so every
            ' call appends to the elements already present.
            Case EnumStatusType.OK

                Try

                    For Each dev In response.ret

                        LogDebug("CLSFW_SIGNDEVICES", "GetDevices: DeviceName= " + dev.Name)

                        ' Local devices are always kept. A remote device is kept only if its
                        ' ServiceId matches FC_FIRMA_AUTOMATICA and its name does not contain
                        ' "Test". For example, a remote "Card A" with that service is added, a
                        ' remote "Test Card" with that service is skipped, and a local "Test Card"
                        ' is added. InStr returns 0 when the text is absent or the name is
                        ' Nothing.
                        If Not dev.Remote OrElse ((dev.ServiceId = FC_FIRMA_AUTOMATICA) AndAlso (InStr(1, dev.Name, "Test") <= 0)) Then
                            Dim NewElement = New CLSFW_SIGNDEVICE

                            With NewElement
                                .DeviceName = dev.Name
                                .SmartCardSerial = dev.Serial
                                .Remote = dev.Remote
                                .ServiceId = dev.ServiceId

                                ' Certificate fields are filled only from certificates whose
                                ' Compliance flag is true. When several certificates qualify, each
                                ' overwrites the fields, so the last one wins. When none qualify,
                                ' the fields stay at their defaults.
                                If bGetCertificates Then
                                    For Each cert In dev.Certificates
                                        If (cert.QcStatements.Compliance) Then
                                            .ValidTo = cert.ValidTo
                                            .ValidFrom = cert.ValidFrom
                                            .CommonName = cert.Subject.CommonName
                                            .Country = cert.Subject.Country
                                            .Name = cert.Subject.Name
                                            .Surname = cert.Subject.Surname
                                            .SerialNumber = cert.Subject.SerialNumber
                                            .IssuerCommonName = cert.Issuer.CommonName
                                            .IssuerCountry = cert.Issuer.Country
                                            .IssuerOrganization = cert.Issuer.Organization
                                            .IssuerOrganizationUnit = cert.Issuer.OrganizationUnit
                                        End If

                                    Next
                                End If
                            End With

                            ' The public Add is used, so each device goes through the base
                            ' collection's Add.
                            Add(NewElement)
                        End If

                    Next

                Catch ex As Exception

                    ' Any failure while reading device or certificate data, such as a Nothing
                    ' Certificates list, ends the loop here. Devices added before the failure stay
                    ' in the collection.
                    Throw New Exception("Resource GetDevices: Errore lettura dispositivi rilevati. " + ex.Message)

                End Try

        End Select

    End Sub


    Private Function FC_GetVersion() As String

        ' The return value starts empty and is replaced only when the reply was read successfully
        ' with status "1".
        FC_GetVersion = ""
        Dim cmd As New CMD_WebSGDSignGetVersion(Handle, GetNewReqID())
        Dim webresponse As String
        Dim response = New WebSGDResponseSignGetVersion()
        Dim responseerr = New WebSGDResponseSignError()
        Dim responsestring As String = ""
        Dim status As EnumStatusType = EnumStatusType.OK

        'Se non siamo in webmode, tenta di connettersi
        Try
            ConnectWebMode()

            webresponse = SendWebSGDCommand(cmd.GetSerializedObject(), False)

            LogDebug("CLSFW_SIGNDEVICES", "GetVersion: SendWebSGDCommand-->" + cmd.GetSerializedObject().ToString())
            LogDebug("CLSFW_SIGNDEVICES", "GetVersion: response-->" + webresponse)

            'test json response
            Try
                responsestring = Newtonsoft.Json.Linq.JObject.Parse(webresponse).Item("status").ToString()

                If responsestring <> "1" Then

                    responseerr = DeserializeResponseSignError(webresponse)

                Else

                    ' On success, ret is the version string returned to GetVersion.
                    response = DeserializeResponseSignGetVersion(webresponse)

                End If


            Catch ex As Exception

                LogDebug("CLSFW_SIGNDEVICES", "GetVersion: CLSFW_JSONPARSER.DeserializeResponse= " + ex.Message)

                status = EnumStatusType.SIGN_ERRORE_LETTURA_RISPOSTA_WEBSGD
            End Try

            If status = 0 AndAlso responsestring <> "1" Then


                'Legge errore
                LogDebug("CLSFW_SIGNDEVICES", "GetVersion: WebSGDResponseErr.msg= " + responseerr.ret.msg)

                status = EnumStatusType.SIGN_RISPOSTA_ERRORE_STATUS_1


            End If

            ' The version is copied only when neither a read error nor an error status was
            ' recorded.
            If status = 0 Then

                FC_GetVersion = response.ret

            End If

            'Chiude la connession Socket se non è in webmode
            DisconnectWebMode()

        Catch ex As Exception

            DisconnectWebMode()
            LogDebug("CLSFW_SIGNDEVICES", "GetVersion: Exception= " + ex.Message)

            status = EnumStatusType.CLIENT_NON_RISPONDE

            Throw New Exception("Resource GetVersion: Nessuna Risposta dal Client")

        End Try

        Select Case status

            Case EnumStatusType.SIGN_ERRORE_LETTURA_RISPOSTA_WEBSGD

                ' Unlike Sign and GetDevices, this message does not include the parser's exception
                ' text, which appears only in the debug log.
                Throw New Exception("Resource GetVersion: Errore lettura risposta WebSGD")

            Case EnumStatusType.SIGN_RISPOSTA_ERRORE_STATUS_1

                Throw New Exception("Resource GetVersion: " + responseerr.ret.msg)

        End Select

    End Function

    ''' <summary>
    ''' Defaults to True, so certificate data is requested and copied unless the caller turns it off
    ''' before GetDevices.
    ''' </summary>
    Private bGetCertificates As Boolean = True

    Public Property GetCertificates() As Boolean
        Get
            Return bGetCertificates
        End Get
        Set(value As Boolean)
            bGetCertificates = value

        End Set

    End Property

    ''' <summary>
    ''' Defaults to True; the value is passed unchanged into the GetDevices command.
    ''' </summary>
    Private bOnlyLocal As Boolean = True

    Public Property OnlyLocal() As Boolean
        Get
            Return bOnlyLocal
        End Get
        Set(value As Boolean)
            bOnlyLocal = value
        End Set

    End Property

End Class
