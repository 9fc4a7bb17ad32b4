''' <summary>
''' Base launcher for an external program. Under WebMode the constructor sets Position to CLIENT, so
''' Open hands the launch to OpenRemoteApplication; otherwise OpenApplication runs it on the server.
''' </summary>
<ComClass(CLSFW_APPLICATION.ClassId, CLSFW_APPLICATION.InterfaceId, CLSFW_APPLICATION.EventsId)> _
Public Class CLSFW_APPLICATION
    Inherits CLSFW_VIRTUALRESOURCE

    Public Const ClassId As String = "d8d2c5b6-de32-43b4-b1e2-2dc927394117"
    Public Const InterfaceId As String = "25662743-ebee-4af9-8ddd-c9f0f5ca0aac"
    Public Const EventsId As String = "8b256a0a-6b94-4cad-9976-b17fc21982c4"

    'COM Visible properties
    Private pApplicationName As String
    Private pApplicationPath As String
    Private pFileToOpen As CLSFW_FILE
    Private pCompleteApplicationName As String

    Protected pApplicationType As CLSFW_PUBLICENUM.EnumApplication
    Private pAdditionalParameters As String
    Private pSyncExecute As Boolean = False

    Private proc As Process

    Public Overrides ReadOnly Property WebMode() As Boolean
        Get
            Return MyBase.WebMode
        End Get

    End Property

    Protected Property ApplicationName() As String
        Get
            Return pApplicationName
        End Get
        Set(ByVal value As String)
            pApplicationName = value
        End Set
    End Property

    ''' <summary>
    ''' Get returns Root, not pApplicationPath. The value read back is the normalized folder as
    ''' SetRoot stored it.
    ''' </summary>
    Protected Property ApplicationPath() As String
        Get
            Return Me.Root
        End Get
        Set(ByVal value As String)

            pApplicationPath = value

            pApplicationPath = NormalizePath(pApplicationPath, False)

            'effettuo il settaggio della proprieta pRoot che è la working dir del CLSFW_Resource
            Me.SetRoot(pApplicationPath)

        End Set
    End Property

    'Property FileToOpen come oggetto file da aprire con il lanciatore
    <System.Runtime.InteropServices.ComVisible(False)> _
    Public Overridable Property FileToOpen() As CLSFW_FILE
        Get
            Return pFileToOpen
        End Get
        Set(ByVal value As CLSFW_FILE)
            pFileToOpen = value
        End Set
    End Property

    <System.Runtime.InteropServices.ComVisible(False)> _
    Public Overridable ReadOnly Property ApplicationType() As CLSFW_PUBLICENUM.EnumApplication
        Get
            Return pApplicationType
        End Get
    End Property

    Protected ReadOnly Property CompleteFileName() As String
        Get
            Return pCompleteApplicationName
        End Get
    End Property

    ''' <summary>
    ''' Errors raised while building go to the status and are never thrown.
    ''' </summary>
    Public Sub New()
        'Alla creazione dell'oggetto.
        'Posiziono l'applicativo sul server
        '27/07/2011
        Try

            Me.ResourceType = CLSFW_PUBLICENUM.EnumResourceType.APPLICATION

            If MyBase.WebMode Then
                MyBase.Position = CLSFW_PUBLICENUM.EnumResourcePosition.CLIENT
            Else
                MyBase.Position = CLSFW_PUBLICENUM.EnumResourcePosition.SERVER
            End If

            'definisco il tipo di applicazione: generica
            pApplicationType = CLSFW_PUBLICENUM.EnumApplication.GENERIC

            'Property update SyncExecte set False
            pSyncExecute = False

        Catch ex As Exception
            Me.SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                 System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " : " & _
                 System.Reflection.MethodInfo.GetCurrentMethod.Name & " : " & _
                 ex.Message)
        End Try
    End Sub
    ''' <remarks>Constructor create in VB6 is obsolete in .NET</remarks>
    Friend Sub New(ByVal pRaiseException As Boolean)
        ' RaiseException is set only after the parameterless constructor has run, so it does not
        ' apply to errors raised there.
        Me.New()
        Me.RaiseException = pRaiseException
    End Sub

    Protected Sub SetComplete()

        ' Both parts must be non-empty, otherwise the previous complete name is kept. Example:
        ' Root "C:\Program Files" and name "tt.exe" give "C:\Program Files\tt.exe".
        If Me.Root <> "" And Me.ApplicationName <> "" Then
            pCompleteApplicationName = Me.Root & "\" & Me.ApplicationName
        End If

    End Sub

    ''' <summary>
    ''' Copies FileToOpen into the user temp folder under the same file name. A failure is recorded
    ''' in the status and then thrown on.
    ''' </summary>
    Private Function CopyFileToClient() As CLSFW_FILE

        Dim clsfileLocal As New CLSFW_FILE()

        Try
            clsfileLocal.InitializeFromSystemFolder(CLSFW_PUBLICENUM.EnumSystemPath.USERTEMP, Me.FileToOpen.FileName, "", CLSFW_PUBLICENUM.EnumOpenFileMode.READ)

            Me.FileToOpen.CopyTo(clsfileLocal, False)

            Return clsfileLocal

        Catch ex As Exception

            Me.SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                             System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " : " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name & " : " & _
                             ex.Message)
            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' Copies only name, path, complete name and type. FileToOpen, AdditionalParameters and
    ''' SyncExecute are not copied.
    ''' </summary>
    Protected Overloads Sub SetPropertyFromResource(ByRef Resource As CLSFW_APPLICATION)

        MyBase.SetPropertyFromResource(Resource)

        'Copia delle proprietà
        Me.pApplicationName = Resource.pApplicationName
        Me.pApplicationPath = Resource.pApplicationPath
        Me.pCompleteApplicationName = Resource.pCompleteApplicationName
        Me.pApplicationType = Resource.pApplicationType

    End Sub

    ''' <summary>
    ''' An empty ApplicationPath keeps the Root, name and complete name set earlier, so a second
    ''' Open with "" relaunches the same program.
    ''' </summary>
    Public Overridable Overloads Sub Open(ByVal ApplicationPath As String, Optional ByVal Synchronous As Boolean = False)

        'Non viene usata la property Root sulla CLSFW_APPLICATION ma un parametro di ingresso

        Me.ResetStatus()

        ' Errors are caught into the status and never rethrown here, whatever RaiseException says.
        Try

            'Set della Working Folder per poter aprire l applicazinoe completa
            'NOTA BENE:
            'Nella modalita WEB se passato un path remoto che riguarda una cartella in REMOTE_CLIENT la property Position dovrebbe diventare CLIENT

            If ApplicationPath <> "" Then
                'Imposto la working folder e il nome dell'applicazione in modo tale da fornire
                'l'applicazione completa
                'Esempio: pCompleteFileName = "C:\Program Files\tt.exe"

                'normalizzo il path in modo tale da usare le differenti tipologie di Forward
                ApplicationPath = NormalizePath(ApplicationPath, False)

                'setto la Root dell'applicazione traamite il suo path
                Me.SetRoot(GetPath(ApplicationPath, False))

                'setto il nome dell'applicazione completo
                Me.ApplicationName = GetFileName(ApplicationPath)

                'Set dell'applicazione completa e, volendo, dei parametri
                Call SetComplete()

            End If

            'property SyncExecute update with value of param Synchronous
            pSyncExecute = Synchronous

            'Se la risorsa applicazione è stata creata dal client (modalita web)
            'e la Working Dir: Root della risorsa appartiene al server allora
            'l'apertura viene delegata al client.
            If Me.Position = CLSFW_PUBLICENUM.EnumResourcePosition.CLIENT Then

                'Apertura di un applicativo che risiede nella working dir della risosrsa client
                'Poossiamo dire, indipendentemente dal valore di Position,
                'che si tratta di modalità WEB
                Me.OpenRemoteApplication("")

            Else

                'Apertura di un applicativo nella modalita server
                'quindi o locale o WEB
                Me.OpenApplication("")

            End If

        Catch ex As Exception
            Me.SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                 System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " : " & _
                 System.Reflection.MethodInfo.GetCurrentMethod.Name & " : " & _
                 ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' The file is stored before Open so the launch can see it. It stays set after the call, also
    ''' when Open fails.
    ''' </summary>
    Public Overridable Overloads Sub OpenWithFile(ByVal ApplicationPath As String, ByVal File As CLSFW_FILE, Optional ByVal Synchronous As Boolean = False)

        Me.ResetStatus()
        Try
            pFileToOpen = File

            Me.Open(ApplicationPath, Synchronous)

        Catch ex As Exception
            Me.SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                 System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " : " & _
                 System.Reflection.MethodInfo.GetCurrentMethod.Name & " : " & _
                 ex.Message)

        End Try

    End Sub


    ''' <summary>
    ''' Starts the program on this machine: ExeCompleteName, or the one set by Open when it is "". The file to
    ''' open (quoted) and AdditionalParameters are its arguments; with no program the file is opened by the
    ''' program associated with it. SyncExecute waits for the program to end.
    ''' </summary>
    Protected Sub OpenApplication(ByVal ExeCompleteName As String)
        Dim exe As String = If(String.IsNullOrEmpty(ExeCompleteName), pCompleteApplicationName, ExeCompleteName)
        Dim args As String = If(pAdditionalParameters, "")
        Try
            proc = New Process()
            If String.IsNullOrEmpty(exe) AndAlso pFileToOpen IsNot Nothing Then
                proc.StartInfo = New ProcessStartInfo(pFileToOpen.CompleteFileName) With {.UseShellExecute = True}
            Else
                If pFileToOpen IsNot Nothing Then args = (Chr(34) & pFileToOpen.CompleteFileName & Chr(34) & " " & args).Trim()
                proc.StartInfo = New ProcessStartInfo(exe, args) With {.UseShellExecute = False}
            End If
            proc.Start()
            If pSyncExecute Then proc.WaitForExit()
        Catch ex As Exception
            Me.SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_AVVIO_APPLICAZIONE, _
                 System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " : " & _
                 System.Reflection.MethodInfo.GetCurrentMethod.Name & " : " & ex.Message)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Asks the client agent to start the program (command exec; flags 0 waits for it to end) or, with no
    ''' program, to open the file with its associated program (command shellexec). A file on this machine
    ''' is first copied to the client's temp folder.
    ''' </summary>
    Protected Sub OpenRemoteApplication(ByVal ExeCompleteName As String)
        Dim exe As String = If(String.IsNullOrEmpty(ExeCompleteName), pCompleteApplicationName, ExeCompleteName)
        Dim file As CLSFW_FILE = pFileToOpen
        If file IsNot Nothing AndAlso file.Position = CLSFW_PUBLICENUM.EnumResourcePosition.SERVER Then file = CopyFileToClient()
        Try
            ConnectWebMode()
            Dim cmd As String
            If String.IsNullOrEmpty(exe) AndAlso file IsNot Nothing Then
                cmd = New CLSFW_JSONPARSER.CMD_WebSGDOpenDefaultApp(Handle, GetNewReqID(), UnNormalizePath(file.CompleteFileName, False)).GetSerializedObject()
            Else
                Dim line As String = Chr(34) & UnNormalizePath(exe, False) & Chr(34)
                If file IsNot Nothing Then line &= " " & Chr(34) & UnNormalizePath(file.CompleteFileName, False) & Chr(34)
                If Not String.IsNullOrEmpty(pAdditionalParameters) Then line &= " " & pAdditionalParameters
                cmd = New CLSFW_JSONPARSER.CMD_WebSGDOpenApp(Handle, GetNewReqID(), line, If(pSyncExecute, 0, 1)).GetSerializedObject()
            End If
            If CLSFW_JSONPARSER.DeserializeResponse(SendWebSGDCommand(cmd, False)).status <> 1 Then
                Me.SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_AVVIO_APPLICAZIONE, _
                     System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " : " & _
                     System.Reflection.MethodInfo.GetCurrentMethod.Name & " : il client non ha avviato " & exe)
                Throw New Exception("CLSFW_APPLICATION: il client non ha avviato l'applicazione")
            End If
        Finally
            DisconnectWebMode()
        End Try
    End Sub

    Public Overloads Sub Dispose()
        Me.ResetStatus()
        Me.Dispose(True)

        ' Dispose(True) has already done the cleanup, so finalization is not needed.
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' The copy is built by the constructor, so Position is worked out again from WebMode. It
    ''' starts with no file, no parameters and SyncExecute False.
    ''' </summary>
    Public Overrides Overloads Function CopyObject() As CLSFW_VIRTUALRESOURCE

        Me.ResetStatus()
        Dim obj As New CLSFW_APPLICATION()
        obj.SetPropertyFromResource(Me)
        Return obj

    End Function

    <System.Runtime.InteropServices.ComVisible(False)> _
    Public Overridable Property AdditionalParameters() As String
        Get
            Return pAdditionalParameters
        End Get
        Set(ByVal value As String)
            pAdditionalParameters = value
        End Set
    End Property

    <System.Runtime.InteropServices.ComVisible(False)> _
    Public Overridable Property SyncExecute() As Boolean
        Get
            Return pSyncExecute
        End Get
        Set(ByVal Value As Boolean)
            pSyncExecute = Value
        End Set
    End Property

    Protected Overridable Overloads Sub Dispose(ByVal disp As Boolean)

        ' proc and the file are released only once, and only on an explicit Dispose. The base
        ' Dispose is still called every time.
        If Not MyBase.disposed Then
            If disp Then


                If Not proc Is Nothing Then
                    proc.Dispose()
                End If

                'quando posiziono a = nothing sto dicendo a garbage collector che l'oggetto è eliminabile
                proc = Nothing
                pFileToOpen = Nothing

            End If
        End If

        MyBase.Dispose(disp)

    End Sub

#Region "STATUS_MESSAGE"

    Public Overrides ReadOnly Property Status() As CLSFW_PUBLICENUM.EnumStatusType
        Get
            Return MyBase.pStatus.code
        End Get

    End Property

    Public Overrides ReadOnly Property StatusDescription() As String
        Get
            Return MyBase.pStatus.description
        End Get

    End Property


#End Region



    Public Overrides ReadOnly Property CloudMode() As Boolean
        Get

            Return MyBase.CloudMode

        End Get
    End Property
End Class
