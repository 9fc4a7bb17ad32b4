''' <summary>
''' Launcher that finds the program registered for FileExtension. IsInstalled always returns True
''' here, whatever CheckApplicationPath left in pIsInstalled.
''' </summary>
<ComClass(CLSFW_APPLICATION_DEFAULT.ClassId, CLSFW_APPLICATION_DEFAULT.InterfaceId, CLSFW_APPLICATION_DEFAULT.EventsId)> _
Public Class CLSFW_APPLICATION_DEFAULT
    Inherits CLSFW_MANAGEDAPPLICATION

    Public Const ClassId As String = "6bfcfe46-3d11-4a9d-acc2-8e46a8a570c5"
    Public Const InterfaceId As String = "93386a2e-138d-4f59-89dd-164dc51b5c16"
    Public Const EventsId As String = "45ecdcbc-2161-4429-8133-391b5845e045"

    'COM Visible properties

    Public Overrides ReadOnly Property WebMode() As Boolean
        Get
            Return MyBase.WebMode
        End Get

    End Property


    'Property FileToOpen come oggetto file da aprire con il lanciatore
    <System.Runtime.InteropServices.ComVisible(False)> _
    Public Overrides Property FileToOpen() As CLSFW_FILE
        Get
            Return MyBase.FileToOpen
        End Get
        Set(ByVal value As CLSFW_FILE)
            MyBase.FileToOpen = value
        End Set
    End Property

    <System.Runtime.InteropServices.ComVisible(False)> _
    Public Overrides ReadOnly Property ApplicationType() As CLSFW_PUBLICENUM.EnumApplication
        Get
            Return MyBase.ApplicationType
        End Get
    End Property

    Public Overrides ReadOnly Property IsInstalled() As Boolean
        Get
            Return True
        End Get
    End Property

    Private pFileExtension As String

    Public ReadOnly Property FileExtension() As String
        Get
            Return pFileExtension
        End Get


    End Property

    Public Sub New()

        Me.EnableDebug = True
        MyBase.pApplicationType = CLSFW_PUBLICENUM.EnumApplication.DEFAULTAPPLICATION

    End Sub

    ''' <remarks>Constructor create in VB6 is obsolete in .NET</remarks>
    Friend Sub New(ByVal pRaiseException As Boolean)
        Me.New()
        Me.RaiseException = pRaiseException
    End Sub

    ''' <summary>
    ''' Returns the program path with its arguments stripped. Returns "" when the extension is
    ''' Nothing, the client is Unix, or no program is registered. pIsInstalled is set on every
    ''' normal return. Errors are recorded and rethrown.
    ''' </summary>
    Protected Overrides Function CheckApplicationPath() As String
        'In questa funzione verifichiamo che si stia lanciando un'applicazione
        'valida
        'Questa funzione controlla l'estensione passata è associatà ad una applicazione
        'Nel caso quello che ottiene è setggiare la pApplicationPath

        Dim pApplicationPath As String = ""
        Dim WindowsFolder As String = ""
        Dim pRegClass As String ' Classe del Registro per l'estensione trovata
        Const PARTS_SEPARATOR As String = ","

        Try

            'Pulizia informazioni iniziali
            If pFileExtension Is Nothing Then
                pIsInstalled = False
                Return ""
            End If

            ' A Unix client counts as installed and gets no path.
            If Me.IsUnixClient Then
                pIsInstalled = True
                'Nel caso UNIX non abbiamo bisogno di passare le informazioni sullo
                'ApplicationPath
                Return ""
            End If

            ' An extension without a dot gets one prepended, so "doc" reads
            ' HKEY_CLASSES_ROOT\.doc. A value containing a dot anywhere is used as given.
            Registry = New CLSFW_REGISTRY()

            'Prendo la chiave di registro del documento passato in ingresso
            pRegClass = Registry.ReadRegistryValue("HKEY_CLASSES_ROOT\" & If(pFileExtension.Contains("."), pFileExtension, "." & pFileExtension), "")

            If pRegClass = "" Then
                pIsInstalled = False
                Return ""
            End If

            'Recupero il percorso dell'applicazione associata a quel tipo di documento
            pApplicationPath = Registry.ReadRegistryValue("HKEY_CLASSES_ROOT\" & pRegClass & "\shell\open\command", "")

            ' With no open command, the FriendlyTypeName of the class becomes the source of the
            ' path.
            If pApplicationPath = "" Then
                'Se non troviamo il percorso significa che e' un tipo di documento
                'per il quale non sono definite azioni. In questo caso proviamo col tipo
                pApplicationPath = Registry.ReadRegistryValue("HKEY_CLASSES_ROOT\" & pRegClass, "FriendlyTypeName")

                If pApplicationPath = "" Then
                    'Se non esiste nemmeno il FRIENDLYNAME esce dichiarando non installato
                    'il programma corrispondente
                    '
                    'pregClass contiene la key della foglia del binario legata all'estensione
                    pIsInstalled = False
                    Return ""

                End If

            End If

            ' Setting WindowsFolder here also keeps the .dll branch below from replacing the path
            ' with start.exe.
            If pApplicationPath.Contains("%SystemRoot%") Then
                'In questo caso non abbiamo il lanciatore dell'applicativo pero'
                'nel caso di classi in Windows come Explorer (SystemRoot) abbiamo
                'il percorso del folder di Windows. Devo individuare il lanciatore
                'dell'applicazione
                WindowsFolder = Registry.ReadRegistryValue( _
                        "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion", _
                        "SystemRoot")

                pApplicationPath = pApplicationPath.Replace("%SystemRoot%", WindowsFolder)

            End If

            ' Cuts right after ".exe" plus one character, which keeps a closing quote. Example:
            ' "C:\App\x.exe" "%1" has ".exe" at index 9, so Substring(0, 14) keeps the quoted
            ' path. The quotes are removed at the end.
            If pApplicationPath.Contains(".exe") Then
                'Se la stringa del path prevede un EXE del tipo
                'C:\Program Files\Microsoft Office\OFFICE11\WINWORD.EXE
                'devo tenermi tutto anche se lo spazio ingombra
                pApplicationPath = pApplicationPath.Substring(0, Math.Min(pApplicationPath.Length, pApplicationPath.LastIndexOf(".exe", StringComparison.OrdinalIgnoreCase) + 5))

            ElseIf pApplicationPath.Contains(".dll") AndAlso WindowsFolder = "" Then
                'caso start myfilename.chm
                'Si va perche Windows prevede uno starter per questo caso start.exe
                WindowsFolder = Registry.ReadRegistryValue( _
                     "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion", _
                     "SystemRoot")

                ' Reached only when %SystemRoot% was not met above. Otherwise the DLL path goes on
                ' to the comma step.
                pApplicationPath = WindowsFolder & "\start.exe"

            End If

            ' FriendlyTypeName values may be indirect strings like @path,-id. Dropping the @
            ' leaves the path, and the comma step drops the id.
            If pApplicationPath.Contains("@") Then
                pApplicationPath = pApplicationPath.Replace("@", "")

            End If

            '--------------------------------------------------------------------------
            If pApplicationPath <> "" Then
                'Quantificazione lunghezza nel caso delle res DLL
                '
                'Nel caso di resource DLL come Shell32.dll leviamo
                'eventuali parametri dopo la DLL, tipo Sehll32.dll,3
                ' che non servono

                'Secodo step quantificazione lunghezza nel caso di file C:....Progra~1 o
                'Progra~1.exe o proXYZF~1.exe xyz.xls doc.doc fastToOpen abc.mdb
                'nostroProgram xyz.exe C:\X\Y\Z\W.dot

                'We delete all the parameters, because they have to be handled
                'with AdditionalParameters property

                Dim pPointsLen As Int16 = pApplicationPath.LastIndexOf(".")

                ' Int16 holds indexes up to 32767, so a longer path raises OverflowException,
                ' which the catch rethrows. The space search starts at the last dot, so spaces in
                ' folder names survive: "C:\Program Files\x.exe /n" is cut at the space after
                ' x.exe. With no dot, the cut is at the first space.
                Dim nextSpaceLen As Int16 = pApplicationPath.IndexOf(" ", IIf(pPointsLen = -1, 0, pPointsLen))

                If nextSpaceLen > -1 Then

                    pApplicationPath = pApplicationPath.Substring(0, nextSpaceLen)

                End If

                nextSpaceLen = pApplicationPath.LastIndexOf(PARTS_SEPARATOR)

                ' The comma is cut only when it follows the last dot. "C:\W\shell32.dll,3" has its
                ' dot at 12 and its comma at 16, giving "C:\W\shell32.dll".
                If nextSpaceLen > -1 AndAlso pApplicationPath.LastIndexOf(".") < nextSpaceLen Then

                    pApplicationPath = pApplicationPath.Substring(0, nextSpaceLen)

                End If

                'Delete parentheses
                pApplicationPath = pApplicationPath.Replace("""", "")

            End If

            'Set IsInstalled with true value
            pIsInstalled = True

        Catch ex As Exception
            Me.SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                 System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " : " & _
                 System.Reflection.MethodInfo.GetCurrentMethod.Name & " : " & _
                 ex.Message)

            Throw ex
        End Try

        Return pApplicationPath

    End Function

    Public Overloads Sub Dispose()
        Me.Dispose(True)

        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' Open Application
    ''' </summary>
    Public Overrides Overloads Sub Open(Optional ByVal Synchronous As Boolean = False)

        Me.ResetStatus()

        'Si richieama il metodo della classe base
        MyBase.Open(Synchronous)

    End Sub

    ''' <summary>
    ''' The complete name resolved earlier is passed as the path argument of the three-argument
    ''' overload.
    ''' </summary>
    Public Overrides Overloads Sub OpenWithFile(ByVal FileToOpen As CLSFW_FILE, Optional ByVal Synchronous As Boolean = False)

        Me.ResetStatus()

        'Si richiama il metodo della classe base
        MyBase.OpenWithFile(Me.CompleteFileName, FileToOpen, Synchronous)

    End Sub


    ''' <summary>
    ''' pFileExtension is private to this class and is not copied, so the copy starts without an
    ''' extension.
    ''' </summary>
    Public Overrides Overloads Function CopyObject() As CLSFW_VIRTUALRESOURCE
        Dim obj As New CLSFW_APPLICATION_DEFAULT()
        Me.ResetStatus()
        obj.SetPropertyFromResource(Me)
        Return obj
    End Function

    <System.Runtime.InteropServices.ComVisible(False)> _
    Public Overrides Property AdditionalParameters() As String
        Get
            Return MyBase.AdditionalParameters
        End Get
        Set(ByVal value As String)
            MyBase.AdditionalParameters = value
        End Set
    End Property

    <System.Runtime.InteropServices.ComVisible(False)> _
    Public Overrides Property SyncExecute() As Boolean
        Get
            Return MyBase.SyncExecute
        End Get
        Set(ByVal Value As Boolean)
            MyBase.SyncExecute = Value
        End Set
    End Property

    Protected Overrides Overloads Sub Dispose(ByVal disp As Boolean)
        MyBase.Dispose(disp)
    End Sub

    Public Sub SetApplication(ByVal FileExtension As String)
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
