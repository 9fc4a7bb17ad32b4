''' <summary>
''' Exposes to COM callers two operations that upload widget and page definition files to a web
''' service through a smartAppService.smartapp proxy, and reports each outcome as a
''' CLSFW_RET_PROCEDURA. Every public call first runs InitializeService. It re-reads the endpoint
''' URL from the FW90_TPSERVICES table through DbConnectionString, creates a fresh proxy, applies
''' TLS settings, and copies CurrentToken and EndPointUrl onto the proxy. The file helpers then read
''' each path fully into memory and wrap the bytes, with the file name, in the proxy's file type.
''' DbConnectionString and CurrentToken must be set before the public methods are called, and each
''' call may overwrite EndPointUrl.
''' </summary>
<ComClass(CLSFW_SMARTAPPSRV.ClassId, CLSFW_SMARTAPPSRV.InterfaceId, CLSFW_SMARTAPPSRV.EventsId)>
Public Class CLSFW_SMARTAPPSRV

#Region "ClassId, InterfaceId, EventsId"
    ''' <summary>
    ''' COM registration identifiers that ComClass uses for the class, its default interface and its
    ''' events interface; changing them detaches COM clients bound to the current values.
    ''' </summary>
    Public Const ClassId As String = "9586FAE3-48BB-47D1-B11C-9D95E3269FC2"
    Public Const InterfaceId As String = "FE14842E-AC44-4B7B-B8DD-269EABD62A31"
    Public Const EventsId As String = "6D82B091-38EF-4E2D-A24B-BBF315AD14DA"
#End Region

#Region "Private Objects"
    ''' <summary>
    ''' Proxy used by the public methods; InitializeService replaces it with a new instance on every
    ''' call, so settings placed on it do not carry over from one call to the next.
    ''' </summary>
    Private _smartappService As smartAppService.smartapp = New smartAppService.smartapp
    Private _endPointUrl As String
    Private _DbConnectionString As String
    Private _currenttoken As String
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' GetInfoTP overwrites this whenever the configuration query returns a row, so a value set
    ''' here only survives when no active row exists or the lookup fails.
    ''' </summary>
    Public Property EndPointUrl() As String
        Get
            Return _endPointUrl
        End Get
        Set(value As String)
            _endPointUrl = value
        End Set
    End Property

    ''' <summary>
    ''' Must be set before any public method runs, because GetInfoTP opens its connection with it.
    ''' </summary>
    Public Property DbConnectionString() As String
        Get
            Return _DbConnectionString
        End Get
        Set(value As String)
            _DbConnectionString = value
        End Set
    End Property

    ''' <summary>
    ''' InitializeService copies this onto the proxy's Token, so it has to be assigned before
    ''' InstallWidgets or InstallPage is called.
    ''' </summary>
    Public Property CurrentToken() As String
        Get
            Return _currenttoken
        End Get
        Set(value As String)
            _currenttoken = value
        End Set
    End Property
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' recupera le informazioni per il webservice
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetInfoTP()
        ' Declared outside the Try so the Finally block can dispose whatever was created before a
        ' failure.
        Dim con As SqlClient.SqlConnection = Nothing
        Dim cmd As SqlClient.SqlCommand = Nothing
        Try
            Dim select_querystring As String
            con = New SqlClient.SqlConnection(DbConnectionString)

            ' Selects active configuration rows for service id 3; only the first row returned is
            ' read, and only its FW90_URL value is taken from it.
            select_querystring = " SELECT  FW90_URL, FW90_USERNAME, FW90_PWD, FW90_IDPROCEDURATP, " & _
                                  " FW90_SQLSERVER, FW90_SQLDATABASE, FW90_SIGLA, FW90_INDMODAVVIO, FW90_IPDISPATCHER, " & _
                                  " FW90_RAGGRUPPAMENTO, FW90_VOCEMENU " & _
                                  " FROM FW90_TPSERVICES " & _
                                  " WHERE FW90_IDSERVIZIO = 3 AND FW90_FLGATTIVO = 1 "
            cmd = New SqlClient.SqlCommand
            cmd.CommandType = CommandType.Text
            cmd.CommandText = select_querystring
            cmd.Connection = con
            con.Open()
            Dim reader As SqlClient.SqlDataReader
            reader = cmd.ExecuteReader
            ' With no matching row, EndPointUrl keeps whatever value it already had.
            If reader.Read Then
                EndPointUrl = reader("FW90_URL").ToString
            End If
            reader.Close()
            reader.Dispose()
            reader = Nothing
            cmd.Dispose()
            con.Close()
            con.Dispose()
            ' Clearing con after closing it keeps the Finally block from disposing it again on the
            ' normal path.
            con = Nothing
        Catch ex As Exception

        Finally
            ' Any error, such as a bad connection string or a missing table, is discarded by the
            ' empty Catch, leaving EndPointUrl unchanged; these lines release whatever objects
            ' exist at that point.
            If cmd IsNot Nothing Then cmd.Dispose()
            If con IsNot Nothing Then con.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' inizializza il servizio
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function InitializeService() As Integer
        ' Stays 0 when every step succeeds and becomes -1 if any step below throws.
        Dim retValue As Integer
        Try
            ' Runs first so that the proxy's Url, set below, receives the value just read from the
            ' database.
            Me.GetInfoTP()

            _smartappService = New smartAppService.smartapp
            ' ServicePointManager settings are process-wide, so these protocol flags apply to
            ' every HTTP connection the process opens afterwards, not only to this proxy.
            Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls _
                                                     Or Net.SecurityProtocolType.Tls11 _
                                                     Or Net.SecurityProtocolType.Tls12

            ' Accepts a server certificate only when the SSL policy reports no errors; because the
            ' callback is static, it also replaces any callback installed elsewhere in the
            ' process.
            Net.ServicePointManager.ServerCertificateValidationCallback =
            Function(obj As Object, certificate As System.Security.Cryptography.X509Certificates.X509Certificate,
                     chain As System.Security.Cryptography.X509Certificates.X509Chain,
                     errors As Net.Security.SslPolicyErrors) errors = Net.Security.SslPolicyErrors.None

            _smartappService.Token = Me.CurrentToken
            _smartappService.Url = Me.EndPointUrl
        Catch ex As Exception
            retValue = -1
        Finally
            InitializeService = retValue
        End Try
    End Function
    ''' <summary>
    ''' acquisisce un array di file dal disco
    ''' </summary>
    ''' <param name="pPath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetFileFromPath_V2(ByVal pPath() As String) As smartAppService.SmartAppFile()
        ' Sized from the input count, so an empty array gives a zero-length result; a Nothing
        ' array throws here, and the public caller turns that into an error result.
        Dim retValue(pPath.Count() - 1) As smartAppService.SmartAppFile
        Dim Index As Integer

        ' Positions are preserved: an unreadable or empty file leaves Nothing in its slot, so
        ' paths {a, missing, c} give {fileA, Nothing, fileC}.
        For Each path As String In pPath
            retValue(Index) = Me.GetFileFromPath_V2(path)
            Index += 1
        Next

        GetFileFromPath_V2 = retValue
    End Function
    ''' <summary>
    ''' acquisisce un file dal disco
    ''' </summary>
    ''' <param name="pPath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetFileFromPath_V2(ByVal pPath As String) As smartAppService.SmartAppFile
        Dim retValue As smartAppService.SmartAppFile
        Dim file As IO.FileStream = Nothing
        Try
            ' Opens the file read-only; a missing or locked file throws, and the Catch returns
            ' Nothing.
            file = IO.File.Open(pPath, IO.FileMode.Open, IO.FileAccess.Read)
            ' Allocates a buffer for the whole file; CInt throws OverflowException for files
            ' larger than Integer.MaxValue bytes, which also ends in Nothing.
            Dim content = New Byte(CInt(file.Length) - 1) {}
            ' A zero-length file returns Nothing rather than an empty SmartAppFile; the Finally
            ' block still disposes the stream on that early return.
            If file.Length > 0 Then
                file.Read(content, 0, CInt(file.Length))
                retValue = New smartAppService.SmartAppFile()
                retValue.filename = IO.Path.GetFileName(pPath)
                retValue.content = content
            Else
                Return Nothing
            End If

            file.Close()
            file.Dispose()
            ' Clearing the variable stops the Finally block from disposing the stream a second
            ' time on the success path.
            file = Nothing

        Catch ex As Exception
            Return Nothing
        Finally
            If file IsNot Nothing Then file.Dispose()
        End Try

        GetFileFromPath_V2 = retValue
    End Function
    ''' <summary>
    ''' acquisisce un file dal disco
    ''' </summary>
    ''' <param name="pPath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetFileFromPath_V3(ByVal pPath As String) As smartAppService.File
        ' Follows the same reading rules as the single-path GetFileFromPath_V2, but builds the
        ' smartAppService.File type that InstallPage sends.
        Dim retValue As smartAppService.File
        Dim file As IO.FileStream = Nothing
        Try
            file = IO.File.Open(pPath, IO.FileMode.Open, IO.FileAccess.Read)
            Dim content = New Byte(CInt(file.Length) - 1) {}
            If file.Length > 0 Then
                file.Read(content, 0, CInt(file.Length))
                retValue = New smartAppService.File()
                retValue.filename = IO.Path.GetFileName(pPath)
                retValue.content = content
            Else
                Return Nothing
            End If

            file.Close()
            file.Dispose()
            file = Nothing

        Catch ex As Exception
            Return Nothing
        Finally
            If file IsNot Nothing Then file.Dispose()
        End Try

        GetFileFromPath_V3 = retValue
    End Function
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Procedura per il setup dei widgets
    ''' </summary>
    ''' <param name="path_wappfile">(input) file di configurazione widgets</param>
    ''' <param name="idproc">(input) Idproc</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function InstallWidgets(ByRef path_wappfile() As String,
                                   ByVal idproc As Integer) As CLSFW_RET_PROCEDURA
        Dim retValue As New CLSFW_RET_PROCEDURA
        Try
            ' Refreshes the URL and token on a new proxy before each service call.
            Me.InitializeService()
            ' Missing or empty files become Nothing entries in the array that is sent.
            Dim files As smartAppService.SmartAppFile() = Me.GetFileFromPath_V2(path_wappfile)
            Dim objResponse As smartAppService.objResponse

            ' The trailing True, 1, 1, 1 are fixed arguments passed on every call.
            objResponse = _smartappService.InstallWidgets(files, idproc, True, 1, 1, 1)

            ' A codice that evaluates as True (for a number, any non-zero value) is treated as a
            ' service-side failure, and its code and description are copied; otherwise the result
            ' keeps its defaults.
            If objResponse.codice Then
                retValue.RetCodeField = objResponse.codice
                retValue.ExceptionData = objResponse.descrizione
            End If

        Catch ex As Exception
            ' Local and remote exceptions end here, including one caused by a Nothing response;
            ' the message and stack trace are joined with "::".
            retValue.IsError = True
            retValue.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        Finally
            ' Assigning the result in Finally means retValue is returned whether or not an
            ' exception occurred.
            InstallWidgets = retValue
        End Try
    End Function

    ''' <summary>
    ''' Procedura per il setup delle pagine
    ''' </summary>
    ''' <param name="path_pagexml"></param>
    ''' <param name="idproc"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function InstallPage(ByRef path_pagexml As String,
                                ByVal idproc As Integer) As CLSFW_RET_PROCEDURA
        Dim retValue As New CLSFW_RET_PROCEDURA
        Try
            Me.InitializeService()
            ' A missing or empty page file is passed to the service as Nothing.
            Dim file As smartAppService.File = Me.GetFileFromPath_V3(path_pagexml)
            Dim objResponse As smartAppService.objResponse

            objResponse = _smartappService.InstallPage(file, idproc, True, "", "", "")

            ' Unlike InstallWidgets, a success response explicitly sets RetCodeField to 0.
            If objResponse.codice Then
                retValue.RetCodeField = objResponse.codice
                retValue.ExceptionData = objResponse.descrizione
            Else
                retValue.RetCodeField = 0
            End If

        Catch ex As Exception
            retValue.IsError = True
            retValue.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        Finally
            InstallPage = retValue
        End Try
    End Function

#End Region

End Class
