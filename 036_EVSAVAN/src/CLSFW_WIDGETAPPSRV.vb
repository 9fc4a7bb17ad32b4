' Wraps a wappService.wapp web-service proxy for COM callers, covering four areas: sending widget
' data, installing widget packages with a menu and images, setting configuration, and reading or
' writing message titles. Each public method returns a CLSFW_RET_PROCEDURA. Every public method
' starts with InitializeService, which reads the endpoint URL from FW90_TPSERVICES through
' DbConnectionString, builds a fresh proxy and applies process-wide TLS settings. The method then
' converts the caller's file paths into proxy file objects or text before calling the service.
' Service failures are copied from the response's codice and descrizione, while exceptions set
' IsError and record the message and stack trace.
Imports System.ComponentModel

''' <summary>
''' ComClass exposes the class to COM under the identifiers below; Obsolete only produces
''' compile-time warnings for .NET callers.
''' </summary>
<ComClass(CLSFW_WIDGETAPPSRV.ClassId, CLSFW_WIDGETAPPSRV.InterfaceId, CLSFW_WIDGETAPPSRV.EventsId)>
<Obsolete("This Class is deprecated, use CLSFW_SMARTAPPSRV instead.")>
Public Class CLSFW_WIDGETAPPSRV

#Region "ClassId, InterfaceId, EventsId"
    ''' <summary>
    ''' Identifiers under which COM registers this class, its interface and its events; they differ
    ''' from those of CLSFW_SMARTAPPSRV, so both classes can be registered side by side.
    ''' </summary>
    Public Const ClassId As String = "09b73f5d-c8cf-4dab-9301-bb2e948f4957"
    Public Const InterfaceId As String = "92f18a3b-d181-4db1-82ce-c3e061629388"
    Public Const EventsId As String = "25b0e7b9-3695-45c0-955b-ab00573098cd"
#End Region

#Region "Private Objects"
    ''' <summary>
    ''' Stays Nothing until InitializeService creates it; each public call then replaces it with a
    ''' new proxy.
    ''' </summary>
    Private _waService As wappService.wapp
    Private _endPointUrl As String
    Private _DbConnectionString As String
    Private _currenttoken As String
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' recupera le informazioni per il webservice
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetInfoTP()
        ' Performs the same lookup as in CLSFW_SMARTAPPSRV: the first active row for service id 3
        ' supplies EndPointUrl, and any failure is ignored, leaving the previous value in place.
        Dim con As SqlClient.SqlConnection = Nothing
        Dim cmd As SqlClient.SqlCommand = Nothing
        Try
            Dim select_querystring As String
            con = New SqlClient.SqlConnection(DbConnectionString)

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
            If reader.Read Then
                EndPointUrl = reader("FW90_URL").ToString
            End If
            reader.Close()
            reader.Dispose()
            reader = Nothing
            cmd.Dispose()
            con.Close()
            con.Dispose()
            ' Clearing con keeps the Finally block from disposing it again after a successful
            ' read.
            con = Nothing
        Catch ex As Exception

        Finally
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
        ' 0 when every step succeeds, -1 when any step throws.
        Dim retValue As Integer
        Try
            Me.GetInfoTP()

            _waService = New wappService.wapp
            ' A process-wide setting: it affects every later HTTP connection in the process, not
            ' just this proxy.
            Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls _
                                                                 Or Net.SecurityProtocolType.Tls11 _
                                                                 Or Net.SecurityProtocolType.Tls12

            ' A process-wide callback that accepts a certificate only when no SSL policy errors
            ' are reported; it replaces any callback another component installed.
            Net.ServicePointManager.ServerCertificateValidationCallback =
                Function(obj As Object, certificate As System.Security.Cryptography.X509Certificates.X509Certificate,
                chain As System.Security.Cryptography.X509Certificates.X509Chain,
                errors As Net.Security.SslPolicyErrors) errors = Net.Security.SslPolicyErrors.None

            ' Only the URL is set on this proxy; it comes from the GetInfoTP call above, or from
            ' the earlier EndPointUrl value if the lookup found nothing or failed.
            _waService.Url = Me.EndPointUrl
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
    Private Function GetFileFromPath(ByVal pPath() As String) As wappService.File()
        ' One slot per path: an empty array yields an empty result, and a Nothing array throws,
        ' which WappInstall reports as an error.
        Dim retValue(pPath.Count() - 1) As wappService.File
        Dim Index As Integer

        ' Order is preserved; a path that cannot be read, or that points to an empty file, leaves
        ' Nothing in its slot.
        For Each path As String In pPath
            retValue(Index) = Me.GetFileFromPath(path)
            Index += 1
        Next

        GetFileFromPath = retValue
    End Function
    ''' <summary>
    ''' acquisisce un file dal disco
    ''' </summary>
    ''' <param name="pPath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetFileFromPath(ByVal pPath As String) As wappService.File
        Dim retValue As wappService.File
        Dim file As IO.FileStream = Nothing
        Try
            ' Opens the file read-only; errors such as a missing file or denied access make the
            ' Catch return Nothing.
            file = IO.File.Open(pPath, IO.FileMode.Open, IO.FileAccess.Read)
            ' Allocates a whole-file buffer; CInt overflows for files larger than Integer.MaxValue
            ' bytes, and the Catch turns that into Nothing as well.
            Dim content = New Byte(CInt(file.Length) - 1) {}
            If file.Length > 0 Then
                file.Read(content, 0, CInt(file.Length))
                retValue = New wappService.File()
                retValue.filename = IO.Path.GetFileName(pPath)
                retValue.content = content
            Else
                ' Unlike the smartapp variant, this does not return early, so the stream is closed
                ' on the normal path and Nothing is returned for an empty file.
                retValue = Nothing
            End If

            file.Close()
            file.Dispose()
            ' Cleared so the Finally block does not dispose the already closed stream again.
            file = Nothing

        Catch ex As Exception
            Return Nothing
        Finally
            If file IsNot Nothing Then file.Dispose()
        End Try

        GetFileFromPath = retValue
    End Function
    ''' <summary>
    ''' acquisisce il contenuto di un file sotto forma di stringa
    ''' </summary>
    ''' <param name="pPath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetFileContentFromPath(ByVal pPath As String) As String
        Dim retValue As String
        Try
            ' Reads the whole file as text, detecting the encoding from a byte order mark and
            ' assuming UTF-8 otherwise.
            retValue = IO.File.ReadAllText(pPath)
        Catch ex As Exception
            ' Any failure yields an empty string, so a missing file and an empty file look the
            ' same to the caller.
            retValue = ""
        End Try

        GetFileContentFromPath = retValue
    End Function
    Private Sub DisposeService()
        ' On Error Resume Next lets the method finish even when _waService is Nothing or Dispose
        ' throws, and Err.Clear then discards the recorded error.
        On Error Resume Next
        _waService.Dispose()
        _waService = Nothing
        Err.Clear()
    End Sub
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' EditorBrowsable Never hides the member from IntelliSense; it remains callable and still
    ''' appears to COM.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Property EndPointUrl() As String
        Get
            Return _endPointUrl
        End Get
        Set(value As String)
            ' GetInfoTP replaces this whenever the configuration row is found, so the setter only
            ' matters when the lookup yields nothing.
            _endPointUrl = value
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Property DbConnectionString() As String
        Get
            Return _DbConnectionString
        End Get
        Set(value As String)
            ' Required before any public method is called, since GetInfoTP opens its connection
            ' with it.
            _DbConnectionString = value
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Property CurrentToken() As String
        Get
            Return _currenttoken
        End Get
        Set(value As String)
            _currenttoken = value
        End Set
    End Property
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Procedura per l'invio di dati per visualizzazione widget
    ''' </summary>
    ''' <param name="idWapp">Identificativo istanza selezionata (see AgeWebCli.wapp_found())</param>
    ''' <param name="path_xml_data">File xml contenente i dati da visualizzare</param>
    ''' <param name="path_xml_detail">File xml contenente i dati di dettaglio (opzionale)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Function SendData(ByVal idWapp As Integer, ByVal path_xml_data As String, Optional ByVal path_xml_detail As String = "") As CLSFW_RET_PROCEDURA
        Dim retValue As New CLSFW_RET_PROCEDURA
        Try
            ' Builds a fresh proxy with the current URL before the service call.
            Me.InitializeService()
            Dim content_xmldata As String = Me.GetFileContentFromPath(path_xml_data)
            ' With the default empty path, File.ReadAllText throws inside GetFileContentFromPath,
            ' so the service receives an empty detail string.
            Dim content_xmldetail As String = Me.GetFileContentFromPath(path_xml_detail)

            Dim objResponse As wappService.objResponse

            ' Unreadable data files are sent as empty strings instead of stopping the call.
            objResponse = _waService.SendData(idWapp, content_xmldata, content_xmldetail)
            ' A codice that evaluates as True (any non-zero number) marks a service-side failure,
            ' and its code and description are copied; otherwise retValue keeps its defaults.
            If objResponse.codice Then
                retValue.RetCodeField = objResponse.codice
                retValue.ExceptionData = objResponse.descrizione
            End If
        Catch ex As Exception
            ' Local and remote exceptions end here, including one caused by a Nothing response,
            ' with the message and stack trace joined by "::".
            retValue.IsError = True
            retValue.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        Finally
            ' Assigned in Finally so that retValue is returned on both the success and the
            ' exception path.
            SendData = retValue
        End Try
    End Function

    ''' <summary>
    ''' Procedura per il setup delle pagine
    ''' </summary>
    ''' <param name="path_xmlmenu"></param>
    ''' <param name="path_wappimage">verrà valorizzato all'interno dell'sp SP_FW05_AGE_MAGA_PRE_WAPP_SETUP</param>
    ''' <param name="path_catimage">verrà valorizzato all'interno dell'sp SP_FW05_AGE_MAGA_PRE_WAPP_SETUP</param>
    ''' <param name="idproc"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Function WappInstall(ByVal path_xmlmenu As String, ByRef path_wappfile() As String, ByRef path_wappimage() As String, ByRef path_catimage() As String, ByVal idproc As Integer) As CLSFW_RET_PROCEDURA
        Dim retValue As New CLSFW_RET_PROCEDURA
        Try
            Me.InitializeService()
            ' The menu is a single path, while the other three parameters are arrays read element
            ' by element, with Nothing for any entry that cannot be read.
            Dim file As wappService.File = Me.GetFileFromPath(path_xmlmenu)
            Dim fileswap As wappService.File() = Me.GetFileFromPath(path_wappfile)
            Dim imageswap As wappService.File() = Me.GetFileFromPath(path_wappimage)
            ' A Nothing array in any of the three ByRef parameters throws inside GetFileFromPath
            ' and ends in the Catch with IsError set.
            Dim imagecat As wappService.File() = Me.GetFileFromPath(path_catimage)

            Dim objResponse As wappService.objResponse

            ' True and the three empty strings are fixed arguments passed on every call.
            objResponse = _waService.WappInstall(file, fileswap, imageswap, imagecat, idproc, True, "", "", "")
            If objResponse.codice Then
                retValue.RetCodeField = objResponse.codice
                retValue.ExceptionData = objResponse.descrizione
            End If

            ' Clears the local references to the loaded file contents; the returned result does
            ' not depend on these lines.
            file = Nothing
            fileswap = Nothing
            imageswap = Nothing
            imagecat = Nothing
        Catch ex As Exception
            retValue.IsError = True
            retValue.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        Finally
            WappInstall = retValue
        End Try
    End Function

    ''' <summary>
    ''' Procedura per il setup del config
    ''' </summary>
    ''' <param name="pIdIstanza"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Function SetConfig(ByVal pIdIstanza As Integer) As CLSFW_RET_PROCEDURA
        Dim retValue As New CLSFW_RET_PROCEDURA
        Try
            Me.InitializeService()
            Dim objResponse As wappService.objResponse

            ' Only the instance id is sent; no files are read.
            objResponse = _waService.SetConfig(pIdIstanza)
            If objResponse.codice Then
                retValue.RetCodeField = objResponse.codice
                retValue.ExceptionData = objResponse.descrizione
            End If
        Catch ex As Exception
            retValue.IsError = True
            retValue.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        Finally
            SetConfig = retValue
        End Try
    End Function
    ''' <summary>
    ''' Procedura per ottenimento titolo messaggio
    ''' </summary>
    ''' <param name="pIdIstanza"></param>
    ''' <param name="pTitle"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Function GetTitle(ByVal pIdIstanza As Integer, ByRef pTitle As String) As CLSFW_RET_PROCEDURA
        Dim retValue As New CLSFW_RET_PROCEDURA
        Try
            Me.InitializeService()
            Dim objResponse As wappService.dataResponse

            ' GetTitle returns a dataResponse, whose dato field carries the title.
            objResponse = _waService.GetTitle(pIdIstanza)
            If objResponse.codice Then
                retValue.RetCodeField = objResponse.codice
                retValue.ExceptionData = objResponse.descrizione
            Else
                ' pTitle is written only on success; after a service failure or an exception, the
                ' caller's value is left as it was.
                pTitle = objResponse.dato
            End If
        Catch ex As Exception
            retValue.IsError = True
            retValue.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        Finally
            GetTitle = retValue
        End Try
    End Function
    ''' <summary>
    ''' Procedura per impostazione titolo messaggio
    ''' </summary>
    ''' <param name="pIdIstanza"></param>
    ''' <param name="pTitle"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Function SetTitle(pIdIstanza As Integer, pTitle As String) As CLSFW_RET_PROCEDURA
        Dim retValue As New CLSFW_RET_PROCEDURA
        Try
            Me.InitializeService()
            Dim objResponse As wappService.objResponse

            ' pTitle is passed to the service unchanged, including Nothing or an empty string.
            objResponse = _waService.SetTitle(pIdIstanza, pTitle)
            If objResponse.codice Then
                retValue.RetCodeField = objResponse.codice
                retValue.ExceptionData = objResponse.descrizione
            End If
        Catch ex As Exception
            retValue.IsError = True
            retValue.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        Finally
            SetTitle = retValue
        End Try
    End Function

#End Region

End Class
