Imports FWBO_RESOURCE.Native

''' <summary>
''' COM clients find the class and its interfaces by these GUIDs, so changing them breaks existing
''' registrations.
''' </summary>
<Microsoft.VisualBasic.ComClass(CLSFW_PRINTER.ClassId, CLSFW_PRINTER.InterfaceId, CLSFW_PRINTER.EventsId)> _
Public Class CLSFW_PRINTER
    Inherits CLSFW_VIRTUALRESOURCE

    '(01/10/2012)
    'Con l'introduzione del client per enterprise a portametro, devo rivedere il concetto di stampante client
    'Gli oggetti stampante devono essere stanziabili senza la posibilità che l'utente finisca ad usare
    'stampanti client, reperendole al volo dal server utilizzando il codice fiscale.
    'Devo quindi rivedere il processo di inizializzazione dell'oggetto in modo che possa essere istanziato e procedere 
    'alla sua inizializzazione in un secondo momento separato. (fatto via interfaccia di Initialize)

    Private pPrinterName As String
    Private pPaperOrientation As CLSFW_PUBLICENUM.EnumPaperOrientation
    Private pCurrentPaperSize As Integer
    Private pCanDuplex As Boolean
    Private pDuplex As CLSFW_PUBLICENUM.EnumDuplex
    Private pCollate As Boolean
    Private pCurrentPaperSource As Integer
    Private pIsDefault As Boolean
    ''' <summary>
    ''' Maps tray RawKind to tray name.
    ''' </summary>
    Private pAvaiblePaperSource As IDictionary(Of Integer, String)
    ''' <summary>
    ''' Maps paper name to paper size id, so several names may share one id.
    ''' </summary>
    Private pAvaiblePaperSize As IDictionary(Of String, Integer)
    Private pDriver As String
    Private pPort As String
    Private ReadOnly PrinterUtility As CLSFW_PRINTERUTILITY
    Private Initialized As Boolean = False
    Private prtSettings As System.Drawing.Printing.PrinterSettings
    ''' <summary>
    ''' Holds the last started initialization; members that read or write printer state wait on it
    ''' through TaskWait.
    ''' </summary>
    Private pTask As Task = Nothing
    Private isWaiting As Boolean = False

    Public Const ClassId As String = "7a57c191-a445-4492-9635-dfda5b5dd999"
    Public Const InterfaceId As String = "1808d04e-954d-4114-9867-4f7d5af3df10"
    Public Const EventsId As String = "6df7cfbc-a7d9-4a47-aa42-cd4fd8b74798"

    ''' <summary>
    ''' Blocks for at most 60 seconds on the pending initialization task. The isWaiting flag makes
    ''' any other caller return at once while a wait is already in progress. A faulted task is
    ''' logged here and not rethrown, so callers continue and read whatever fields the task managed
    ''' to set.
    ''' </summary>
    Private Sub TaskWait()
        Try
            If pTask IsNot Nothing AndAlso Not pTask.IsCompleted AndAlso Not isWaiting Then
                LogDebug("CLSFW_PRINTER", String.Format("TaskWait - START: isCanceled {0} isFaulted {1} isCompleted: {2}", pTask.IsCanceled, pTask.IsFaulted, pTask.IsCompleted))
                isWaiting = True
                ' Wait returns False after 60000 ms (60 s) and that result is not checked, so
                ' after a timeout the caller proceeds against a task that may still be writing
                ' fields.
                pTask.Wait(60000)
                isWaiting = False
                LogDebug("CLSFW_PRINTER", "TaskWait - END")
            End If
        Catch ex As Exception
            isWaiting = False
            LogError("CLSFW_PRINTER", String.Format("TaskWait: {0}", ex.Message))
        End Try
    End Sub

    Public Overrides ReadOnly Property WebMode As Boolean
        Get
            Return MyBase.WebMode
        End Get
    End Property

    Public Shadows Property Position() As CLSFW_PUBLICENUM.EnumResourcePosition
        Get
            Return MyBase.Position
        End Get
        Protected Friend Set(value As CLSFW_PUBLICENUM.EnumResourcePosition)
            MyBase.Position = value
        End Set
    End Property

    Public ReadOnly Property PrinterName() As String
        Get
            TaskWait()
            Return pPrinterName
        End Get
    End Property

    Public Property PaperOrientation() As CLSFW_PUBLICENUM.EnumPaperOrientation
        Get
            Try
                ' Call ResetStatus to restore status to OK(0)
                ResetStatus()

                CheckInitialize()

                Return pPaperOrientation

            Catch ex As Exception
                ' if exception try to caputre the error with status
                SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                    Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            End Try
        End Get
        Set(value As CLSFW_PUBLICENUM.EnumPaperOrientation)
            TaskWait()
            pPaperOrientation = value
        End Set
    End Property

    'PrinterPosition property to manage position this property is useful when 
    'for example on client i to have a collection of printer with mixed position(client/server)
    'or if a client printer DO NOT HAVE THE CLIENT PROPERTY (c# implementation)
    Public ReadOnly Property PrinterPosition() As CLSFW_PUBLICENUM.EnumResourcePosition
        Get
            Return Position
        End Get
    End Property

    Public Property CurrentPaperSize() As CLSFW_PUBLICENUM.EnumPaperSize
        Get
            Try
                ' Call ResetStatus to restore status to OK(0)
                ResetStatus()

                CheckInitialize()

                Return pCurrentPaperSize

            Catch ex As Exception
                ' if exception try to caputre the error with status
                SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                    Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            End Try
        End Get
        Set(value As CLSFW_PUBLICENUM.EnumPaperSize)
            Try
                ' Call ResetStatus to restore status to OK(0)
                ResetStatus()

                TaskWait()

                'IsPaperSizeSupported
                If pAvaiblePaperSize.Count <= 0 Then GetLocalAvaiblePaperSize()
                ' This checks the paper size id, not the name. An unsupported id leaves the
                ' current size unchanged and reports STAMPANTE_PAPERSIZE_NON_SUPPORTATA without
                ' throwing.
                If pAvaiblePaperSize.Values.Contains(value) Then
                    pCurrentPaperSize = value
                Else
                    SetStatus(CLSFW_PUBLICENUM.EnumStatusType.STAMPANTE_PAPERSIZE_NON_SUPPORTATA, _
                  Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : PaperSize " & Str(value) & " non supportata dalla stampante")
                End If
            Catch ex As Exception
                ' if exception try to caputre the error with status
                SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                    Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)

            End Try
        End Set
    End Property

    Public ReadOnly Property AvaiblePaperSize() As Integer()
        Get
            Try
                ' Call ResetStatus to restore status to OK(0)
                ResetStatus()

                ' Call CheckInitialize to check if initialized otherwise it raises an exception
                CheckInitialize()

                'verifico se la collection delle paperSource è vuota se lo è inizializzo di default
                If pAvaiblePaperSize.Count <= 0 Then
                    'verifico che tipo di stampante è se LOCAL
                    If Position = CLSFW_PUBLICENUM.EnumResourcePosition.SERVER Then
                        'eseguo la query o la discovery delle paperSource
                        GetLocalAvaiblePaperSize()
                    Else
                        'eseguo la query o la discovery delle paperSource in modalità REMOTA
                        GetRemoteAvaiblePaperSource()
                    End If
                End If

                'faccio ritornare la colluction
                Return pAvaiblePaperSize.Values.ToArray

            Catch ex As Exception
                ' if exception try to caputre the error with status
                SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                    Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            End Try
        End Get
    End Property

    Public ReadOnly Property AvaiblePaperSizeCount() As Integer
        Get
            Try
                ' Call ResetStatus to restore status to OK(0)
                ResetStatus()

                ' Call CheckInitialize to check if initialized otherwise it raises an exception
                CheckInitialize()

                'verifico se la collection delle paperSource è vuota se lo è inizializzo di default
                If pAvaiblePaperSize.Count <= 0 Then
                    'verifico che tipo di stampante è se LOCAL
                    If Position = CLSFW_PUBLICENUM.EnumResourcePosition.SERVER Then
                        'eseguo la query o la discovery delle paperSource
                        GetLocalAvaiblePaperSize()
                    Else
                        'eseguo la query o la discovery delle paperSource in modalità REMOTA
                        GetRemoteAvaiblePaperSource()
                    End If
                End If

                'faccio ritornare la collezione
                Return pAvaiblePaperSize.Count

            Catch ex As Exception
                ' if exception try to caputre the error with status
                SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                    Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            End Try
        End Get
    End Property

    Public ReadOnly Property CanDuplex() As Boolean
        Get
            Try
                ' Call ResetStatus to restore status to OK(0)
                ResetStatus()

                CheckInitialize()

                Return pCanDuplex

            Catch ex As Exception
                ' if exception try to caputre the error with status
                SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                    Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            End Try
        End Get
    End Property

    Public Property Duplex() As CLSFW_PUBLICENUM.EnumDuplex
        Get
            Try
                ' Call ResetStatus to restore status to OK(0)
                ResetStatus()

                CheckInitialize()

                Return pDuplex

            Catch ex As Exception
                ' if exception try to caputre the error with status
                SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                    Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            End Try
        End Get
        Set(value As CLSFW_PUBLICENUM.EnumDuplex)
            ' Unlike the other setters, this one has no Try. A value is accepted only when the
            ' printer reported duplex support; otherwise only the status changes.
            ResetStatus()

            'verifico se la stampante supporta il duplex
            TaskWait()
            If pCanDuplex = True Then
                pDuplex = value
            Else
                SetStatus(CLSFW_PUBLICENUM.EnumStatusType.STAMPANTE_PROPRIETA_NON_SUPPORTATA, _
               Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : Proprietà non supportata dalla stampante")

            End If

        End Set
    End Property

    Public Property Collate() As Boolean
        Get
            Try
                ' Call ResetStatus to restore status to OK(0)
                ResetStatus()

                CheckInitialize()

                Return pCollate

            Catch ex As Exception
                ' if exception try to caputre the error with status
                SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                    Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            End Try
        End Get
        Set(value As Boolean)
            TaskWait()
            pCollate = value
        End Set
    End Property

    Public Property CurrentPaperSource() As Integer
        Get
            Try
                ' Call ResetStatus to restore status to OK(0)
                ResetStatus()

                CheckInitialize()

                Return pCurrentPaperSource

            Catch ex As Exception
                ' if exception try to caputre the error with status
                SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                    Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            End Try
        End Get
        Set(value As Integer)
            Try
                ' Call ResetStatus to restore status to OK(0)
                ResetStatus()

                TaskWait()

                'verifico se la collection delle paperSource è vuota se lo è inizializzo di default
                If pAvaiblePaperSource.Count <= 0 And Position = CLSFW_PUBLICENUM.EnumResourcePosition.SERVER Then
                    GetLocalAvaiblePaperSource()
                End If

                pCurrentPaperSource = value

            Catch ex As Exception
                ' if exception try to caputre the error with status
                SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                    Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            End Try
        End Set
    End Property

    Public ReadOnly Property DuplexValues() As Integer()
        Get
            Try
                ' Call ResetStatus to restore status to OK(0)
                ResetStatus()

                ' Call CheckInitialize to check if initialized otherwise it raises an exception
                CheckInitialize()

                ' Lists every EnumDuplex value in ascending order, whatever the printer supports.
                ' Initialization is still required first.
                Dim arr() As Integer = System.Enum.GetValues(GetType(CLSFW_PUBLICENUM.EnumDuplex))
                Dim lst As New List(Of Integer)
                lst.AddRange(arr)
                lst.Sort()
                Return lst.ToArray

            Catch ex As Exception
                ' if exception try to caputre the error with status
                SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                    Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            End Try
        End Get
    End Property

    Public ReadOnly Property DuplexValuesCount() As Integer
        Get
            Try
                ' Call ResetStatus to restore status to OK(0)
                ResetStatus()

                ' Call CheckInitialize to check if initialized otherwise it raises an exception
                CheckInitialize()

                Return System.Enum.GetValues(GetType(CLSFW_PUBLICENUM.EnumDuplex)).Length

            Catch ex As Exception
                ' if exception try to caputre the error with status
                SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                    Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            End Try
        End Get
    End Property

    Public ReadOnly Property AvaiblePaperSource() As Integer()
        Get
            Try
                ' Call ResetStatus to restore status to OK(0)
                ResetStatus()

                ' Call CheckInitialize to check if initialized otherwise it raises an exception
                CheckInitialize()

                'verifico se la collection delle paperSource è vuota se lo è inizializzo di default
                If pAvaiblePaperSource.Count <= 0 Then
                    'verifico che tipo di stampante è se LOCAL
                    If Position = CLSFW_PUBLICENUM.EnumResourcePosition.SERVER Then
                        'eseguo la query o la discovery delle paperSource
                        GetLocalAvaiblePaperSource()
                    Else
                        'eseguo la query o la discovery delle paperSource in modalità REMOTA
                        GetRemoteAvaiblePaperSource()
                    End If
                End If

                'faccio ritornare la colluction
                Return pAvaiblePaperSource.Keys.ToArray

            Catch ex As Exception
                ' if exception try to caputre the error with status
                SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                    Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            End Try
        End Get
    End Property

    Public ReadOnly Property AvaiblePaperSourceCount() As Integer
        Get
            Try
                ' Call ResetStatus to restore status to OK(0)
                ResetStatus()

                ' Call CheckInitialize to check if initialized otherwise it raises an exception
                CheckInitialize()

                'verifico se la collection delle paperSource è vuota se lo è inizializzo di default
                If pAvaiblePaperSource.Count <= 0 Then
                    'verifico che tipo di stampante è se LOCAL
                    If MyBase.Position = CLSFW_PUBLICENUM.EnumResourcePosition.SERVER Then
                        'eseguo la query o la discovery delle paperSource
                        GetLocalAvaiblePaperSource()
                    Else
                        'eseguo la query o la discovery delle paperSource in modalità REMOTA
                        GetRemoteAvaiblePaperSource()
                    End If
                End If

                'faccio ritornare la collezione
                Return pAvaiblePaperSource.Count

            Catch ex As Exception
                ' if exception try to caputre the error with status
                SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                    Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            End Try
        End Get
    End Property

    Public ReadOnly Property IsDefault() As Boolean
        Get
            Try
                ' Call ResetStatus to restore status to OK(0)
                ResetStatus()

                CheckInitialize()

                Return pIsDefault

            Catch ex As Exception
                ' if exception try to caputre the error with status
                SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                    Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            End Try
        End Get
    End Property

    Public ReadOnly Property Driver() As String
        Get
            Try
                ResetStatus()

                CheckInitialize()

                ' In VB a Nothing string compares equal to "", so this also triggers when the
                ' driver was never set. The placeholder values written by SetWMIPrinterInformation
                ' are non-empty, so the lookup runs at most once. The value is returned even after
                ' an error.
                If pDriver = "" And Position = CLSFW_PUBLICENUM.EnumResourcePosition.SERVER Then SetWMIPrinterInformation(pPrinterName)

            Catch ex As Exception
                SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                  Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            End Try

            Return pDriver
        End Get
    End Property

    Public ReadOnly Property Port() As String
        Get
            Try
                ResetStatus()

                CheckInitialize()

                If pPort = "" And Position = CLSFW_PUBLICENUM.EnumResourcePosition.SERVER Then SetWMIPrinterInformation(pPrinterName)

            Catch ex As Exception
                SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                  Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            End Try

            Return pPort
        End Get
    End Property

    ''' <summary>
    ''' Standard constructor
    ''' </summary>
    ''' <remarks>
    ''' Do not remove this constructor for COM purpose
    ''' </remarks>
    Public Sub New()

        'setta il flag di abilitazione per il debug
        EnableDebug = True

        'setta a false il flag Initialized Otherwise is possible that allready set to true from the client
        Initialized = False

        Try
            ' Instanziate pPrinterUtility
            PrinterUtility = New CLSFW_PRINTERUTILITY()
            pAvaiblePaperSize = New Dictionary(Of String, Integer)
            pAvaiblePaperSource = New Dictionary(Of Integer, String)
            ResourceType = CLSFW_PUBLICENUM.EnumResourceType.PRINTER

        Catch ex As Exception
            ' if exception try to caputre the error with status
            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' RaiseException decides whether PrintPDFToClient rethrows errors or only reports them through
    ''' Status.
    ''' </summary>
    Friend Sub New(ByVal pRaiseException As Boolean)
        Me.New()

        'Set Property pRaiseException
        RaiseException = pRaiseException

    End Sub

    ''' <summary>
    ''' Every state-reading member comes through here. The order matters: first wait for any pending
    ''' initialization, then try a silent initialization if a name is known, and finally throw if
    ''' the object is still not initialized. The callers' catch blocks turn that throw into a Status
    ''' value and a default return.
    ''' </summary>
    Private Sub CheckInitialize()
        'controlla se classe è stata inizializzata, altrimenti tenta l'inizializzazione o il lancio dell'eccezzione
        TaskWait()
        ' A Nothing name also compares equal to "" in VB, so with no name set no initialization is
        ' attempted and the exception below follows.
        If Not Initialized And pPrinterName <> "" Then
            'Attempt a silent initialize
            If Position = CLSFW_PUBLICENUM.EnumResourcePosition.CLIENT Then
                InitializeRemotePrinter(pPrinterName, Position)
            Else
                InitializeLocalPrinter()
            End If
        End If

        ' If not initialized, ray exception
        If Not Initialized Then
            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.STAMPANTE_INIZIALIZZAZIONE_IMPOSSIBILE, _
               Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : Impossibile inizializzare la stampante")
            Throw New Exception("CLSFW_PRINTER: Impossibile Inizializzare la stampante")
        End If
    End Sub

    ''' <summary>
    ''' Initialize the default printer of connected interface
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub InitializeDefaultPrinter()
        LogDebug("CLSFW_PRINTER", "InitializeDefaultPrinterAsync: before async call")
        ' Returns at once. The default printer is looked up on a pool thread using the current
        ' Position, and later members wait for it through TaskWait.
        pTask = InitializeDefaultPrinterAsync()
        LogDebug("CLSFW_PRINTER", "InitializeDefaultPrinterAsync: after async call")
    End Sub

    Private Function InitializeDefaultPrinterAsync() As Task
        LogDebug("CLSFW_PRINTER", "InitializeDefaultPrinterAsync: start")

        Return Task.Factory.StartNew(
            Sub()
                ' When no default printer is found, only the status reports it. Initialized stays
                ' False, so later reads throw inside CheckInitialize.
                If GetDefaultPrinter(pPrinterName) Then
                    'chiamo uno degli initiQlizer specifici per l'inizializzazione delle informazioni printer
                    LogDebug("CLSFW_PRINTER", String.Format("InitializeDefaultPrinter: nome stampante predefinita: {0}", pPrinterName))
                    If Position = CLSFW_PUBLICENUM.EnumResourcePosition.CLIENT Then
                        InitializeRemotePrinter(pPrinterName, Position)
                    Else
                        InitializeLocalPrinter()
                    End If
                Else
                    SetStatus(CLSFW_PUBLICENUM.EnumStatusType.STAMPANTE_NON_TROVATA, _
                      Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : Impossibile trovare la stampante predefinita")
                End If

                LogDebug("CLSFW_PRINTER", "InitializeDefaultPrinterAsync: end")
            End Sub)
    End Function

    ''' <summary>
    ''' Permette alla classe di inizzializzarsi almeno lato server (ottenendo informazioni necessarie)
    ''' CLIENTLY se necessario
    ''' </summary>
    ''' <param name="PrinterName"></param>
    ''' <remarks></remarks>
    Public Sub Initialize(PrinterName As String, Optional Position As CLSFW_PUBLICENUM.EnumResourcePosition = CLSFW_PUBLICENUM.EnumResourcePosition.CLIENT)
        LogDebug("CLSFW_PRINTER", "Initialize: before async call")
        ' Returns immediately and the work runs on a pool thread. For a SERVER position nothing is
        ' read here: Initialized stays False until the first CheckInitialize runs
        ' InitializeLocalPrinter. The task never faults, because its own catch turns errors into
        ' Status.
        pTask = InitializeAsync(PrinterName, Position)
        LogDebug("CLSFW_PRINTER", "Initialize: after async call")
    End Sub

    Private Function InitializeAsync(PrinterName As String, Optional Position As CLSFW_PUBLICENUM.EnumResourcePosition = CLSFW_PUBLICENUM.EnumResourcePosition.CLIENT) As Task
        LogDebug("CLSFW_PRINTER", "InitializeAsync: start")

        Return Task.Factory.StartNew(
            Sub()
                Try
                    ' Call ResetStatus to restore status to OK(0)
                    ResetStatus()

                    'Set local parameter
                    pPrinterName = PrinterName
                    ' Me is needed because the parameter Position shadows the property of the same
                    ' name.
                    Me.Position = GetPosition(Position)

                    'chiamo uno degli initializer specifici per l'inizializzazione delle informazioni printer
                    If Me.Position <> CLSFW_PUBLICENUM.EnumResourcePosition.SERVER Then
                        InitializeRemotePrinter(pPrinterName, Me.Position)
                    End If

                    LogDebug("CLSFW_PRINTER", "InitializeAsync: end")

                Catch ex As Exception
                    LogError("CLSFW_PRINTER", String.Format("InitializeAsync: {0}", ex.Message))
                    ' if exception try to caputre the error with status
                    SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                        Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
                End Try
            End Sub)
    End Function

    ''' <summary>
    ''' Initialize quique of printer that are on client
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub InitializeRemotePrinter(PrinterName As String, Position As CLSFW_PUBLICENUM.EnumResourcePosition)
        LogDebug("CLSFW_PRINTER", String.Format("InitializeRemotePrinter start - PrinterName: {0}", PrinterName))

        'Get the information of printer reading informations from visilbale printer colletion of windows
        'define structure that allow to comunicate with the server
        Dim req As CLSFW_JSONPARSER.CMD_WebSGDPrintGetInfo

        'define message variable
        Dim message As String = ""

        Try
            'connect to the client
            ConnectWebMode()

            req = New CLSFW_JSONPARSER.CMD_WebSGDPrintGetInfo(Handle, GetNewReqID(), PrinterName)

            'Send command vai ws
            message = SendWebSGDCommand(req.GetSerializedObject(), False)

            'Deserializzo il messaggio
            If Not String.IsNullOrEmpty(message) Then
                Dim rsp As CLSFW_JSONPARSER.WebSGDResponsePrintGetInfo = CLSFW_JSONPARSER.DeserializeResponsePrintGetInfo(message)
                'verifico l'esito dello status 1 = OK
                If rsp.status <> 1 Then
                    'non è andato a bene il comando quindi pulisco la collection e lancio l'eccezzione
                    DisconnectWebMode()
                    SetStatus(CLSFW_PUBLICENUM.EnumStatusType.STAMPANTE_NON_TROVATA, _
                          Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : Impossibile trovare la stampante")
                    Throw New Exception("CLSFW_PRINTER: Impossibile trovare la stampante")
                Else
                    'Aggiungo elementi alla collezione
                    AddRemotePrinter(rsp.ret)
                End If
            End If

            ' This is reached even when the reply is empty, so an empty reply still marks the
            ' object initialized, with all printer fields left as they were.
            Initialized = True

            'disconnette il client
            DisconnectWebMode()

        Catch e As Exception
            LogError("CLSFW_PRINTER", String.Format("InitializeRemotePrinter: {0} ", e.Message))

            'disconnette il client
            DisconnectWebMode()

            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.STAMPANTE_NON_TROVATA, _
               Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : Impossibile trovare la stampante - " & e.Message)

            ' Every failure is rethrown as the same generic exception; the detail survives only in
            ' the log and the status text.
            Throw New Exception("CLSFW_PRINTER: Impossibile trovare la stampante")

        End Try

        LogDebug("CLSFW_PRINTER", String.Format("InitializeRemotePrinter end"))
    End Sub

    'Adds the local availble information of the current printer to this Object
    Private Sub AddRemotePrinter(remotePrinter As CLSFW_JSONPARSER.ResponsePrinterDetail)
        Try
            ' On a missing printer or name, only the placeholder name is set and every other field
            ' keeps its previous value. The caller still marks the object initialized.
            If (remotePrinter Is Nothing) Then
                LogError("AddRemotePrinter", "remotePrinter non valorizzato")

                'Assign the default printer to the printer name
                pPrinterName = "Stampante predefinita non disponibile."
                Exit Sub
            End If

            If (String.IsNullOrEmpty(remotePrinter.name)) Then
                LogError("AddRemotePrinter", "remotePrinter.name non valorizzato")

                'Assign the default printer to the printer name
                pPrinterName = "Stampante predefinita non disponibile."
                Exit Sub
            End If

            pPrinterName = remotePrinter.name
            If remotePrinter.is_default = 0 Then
                SetIsDefault(False)
            Else
                SetIsDefault(True)
            End If

            'pulisco le paperSize
            ClearPaperSize()
            _pCustomFormats.Clear()
            _pCustomFormatsClientIds.Clear()

            Dim formats As List(Of CLSFW_JSONPARSER.FormInfo) = remotePrinter.formInfos

            If (formats IsNot Nothing) Then
                ' Client formats are kept only when a server form with identical size and
                ' printable area exists. The stored id is the server's, and the name is the
                ' client's.
                Dim actualFormat As New Externals.FORM_INFO_1
                'associazioni nomi->ids locali al server (stesso ambiente del client)
                'da qui in poi verranno trasferiti al client solo i nomi che il client riconoscere inserendoli nella lista
                'dei propri formati
                Dim paperSizeManager As New CustomPaperSizeManager()
                Dim paperSizes As IDictionary(Of String, Integer) = paperSizeManager.GetPaperSizes(False)
                Dim paperSizesInfo As IList(Of Externals.FORM_INFO_1) = paperSizeManager.GetPaperSizesInfo(False)

                For index As Integer = 1 To formats.Count
                    'ottengo i formats firmati dal client
                    Dim format As CLSFW_JSONPARSER.FormInfo = formats(index - 1)
                    ' index is 1-based and matches the client's own numbering of its formats,
                    ' which _pCustomFormatsClientIds keeps.
                    LogTrace("AddRemotePrinter", String.Format("controllo PaperSize 'client' => idx:'{0}', desc:'{1}'", index, format.name))
                    'verifica se esiste un formato del server con le stesse caratteristiche di quello espresso dal client
                    If (TryFindServerPaperSizeWithSameDimensions(format, actualFormat, paperSizesInfo)) Then
                        LogTrace("AddRemotePrinter", String.Format("aggiunta PaperSize 'client' => idx:'{2}', desc:'{3}' - 'server' => idx:'{0}', desc:'{1}'", paperSizes(actualFormat.pFormName), actualFormat.pFormName, index, format.name))

                        AddPaperSize(paperSizes(actualFormat.pFormName), format.name)
                        ' A client format name that occurs twice makes Add throw
                        ' ArgumentException. The catch below rethrows it, which aborts the whole
                        ' remote initialization. AddPaperSize, by contrast, skips duplicate names
                        ' silently.
                        _pCustomFormatsClientIds.Add(format.name, index)
                    End If
                Next
                LogDebug("CLSFW_PRINTER", "AddRemotePrinter: ciclo finito")

                ' The client reports the selected format as a 1-based position (3 becomes index
                ' 2). The setter looks that index up in pAvaiblePaperSize, which holds only the
                ' formats matched above. A client value of 0 gives -1, which makes ElementAt fail
                ' inside the setter and leaves the index at -1.
                CurrentPaperSizeIndex = remotePrinter.paperSize - 1
            Else
                ' Legacy replies carry plain paper ids without form geometry. Descriptions then
                ' come from the standard table, and CurrentPaperSizeIndex stays at -1.
                LogWarn("AddRemotePrinter", "formInfos null: client WebSGD in versione non aggiornata... legacy ON")
                For Each size As Integer In remotePrinter.papers
                    AddPaperSize(size, PrinterUtility.GetPaperSizeDescription(size))
                Next
                pCurrentPaperSize = remotePrinter.paperSize
            End If

            ' Tray, orientation and collate are taken from the client as raw numbers. Any nonzero
            ' curr_collate becomes True.
            pCurrentPaperSource = remotePrinter.curr_tray

            'duplex
            If remotePrinter.duplex = 0 Then
                SetCanDuplex(False)
                SetDuplex(CLSFW_PUBLICENUM.EnumDuplex.DEFAULTDUPLEX)
            Else
                SetCanDuplex(True)
                SetDuplex(remotePrinter.duplex)
            End If

            'paperOrientation
            pPaperOrientation = CType(remotePrinter.orientation, CLSFW_PUBLICENUM.EnumPaperOrientation)

            'collate
            pCollate = Convert.ToBoolean(remotePrinter.curr_collate)

            'driver
            SetDriver(remotePrinter.driver)

            'port
            SetPort(remotePrinter.port)

        Catch ex As Exception
            LogError("AddRemotePrinter", "errore: " & ex.Message)
            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                  Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            Throw
        End Try
    End Sub

    Private Shared Function TryFindServerPaperSizeWithSameDimensions(item As CLSFW_JSONPARSER.FormInfo, ByRef actualItem As Externals.FORM_INFO_1, ByRef paperSizesInfo As IList(Of Externals.FORM_INFO_1)) As Boolean
        For Each format As Externals.FORM_INFO_1 In paperSizesInfo
            If (IsValidFormInfo(item, format)) Then
                actualItem = format
                Return True
            End If
        Next

        actualItem = Nothing
        Return False
    End Function

    Private Shared Function IsValidFormInfo(expected As CLSFW_JSONPARSER.FormInfo, actual As Externals.FORM_INFO_1) As Boolean
        If (expected Is Nothing) Then
            LogWarn("IsValidFormat", "expected null")
            Return False
        Else
            ' Object.Equals compares boxed values, so two numbers of different numeric types never
            ' match even when they are equal. All six measures must match exactly: no tolerance is
            ' applied.
            Return Object.Equals(expected.size.width, actual.Size.Width) AndAlso
               Object.Equals(expected.size.height, actual.Size.Height) AndAlso
               Object.Equals(expected.imageableArea.bottom, actual.ImageableArea.Bottom) AndAlso
               Object.Equals(expected.imageableArea.left, actual.ImageableArea.Left) AndAlso
               Object.Equals(expected.imageableArea.top, actual.ImageableArea.Top) AndAlso
               Object.Equals(expected.imageableArea.right, actual.ImageableArea.Right)
        End If
    End Function

    Friend Sub InitializeLocalPrinter()
        Try
            LogDebug("CLSFW_PRINTER", "InitializeLocalPrinter inizio")
            LogDebug("CLSFW_PRINTER", "Initializzazione stampante " & pPrinterName)

            'Create the object to access the local printer using the System.Drawing.Printing
            prtSettings = New System.Drawing.Printing.PrinterSettings()
            prtSettings.PrinterName = pPrinterName
            LogDebug("CLSFW_PRINTER", "recuperate le settings .NET")

            'Check the validity of the PrinterName
            If Not prtSettings.IsValid Then
                SetStatus(CLSFW_PUBLICENUM.EnumStatusType.STAMPANTE_NON_TROVATA,
                    Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : Stampante non trovata")
                Throw New Exception("CLSFW_PRINTER: Stampante non trovata")
            End If

            'IsDefault
            SetIsDefault(prtSettings.IsDefaultPrinter)

            'CurrentPaperSize
            pCurrentPaperSize = prtSettings.DefaultPageSettings.PaperSize.RawKind
            LogDebug("CLSFW_PRINTER", "impostato CurrentPaperSize")

            'CurrentPaperSource
            pCurrentPaperSource = prtSettings.DefaultPageSettings.PaperSource.RawKind()
            LogDebug("CLSFW_PRINTER", "impostato CurrentPaperSource")

            'CanDuplex
            pCanDuplex = prtSettings.CanDuplex()

            'Duplex
            pDuplex = If(pCanDuplex, prtSettings.Duplex, -1)
            LogDebug("CLSFW_PRINTER", "impostato Duplex")

            'PaperOrientation
            If prtSettings.DefaultPageSettings.Landscape Then
                pPaperOrientation = CLSFW_PUBLICENUM.EnumPaperOrientation.LANDSCAPE
            Else
                pPaperOrientation = CLSFW_PUBLICENUM.EnumPaperOrientation.PORTRAIT
            End If
            LogDebug("CLSFW_PRINTER", "impostato PaperOrientation")

            'Collate
            pCollate = prtSettings.Collate
            LogDebug("CLSFW_PRINTER", "impostato Collate")

            'set initialized flag to true
            Initialized = True

            LogDebug("CLSFW_PRINTER", "InitializeLocalPrinter fine")

        Catch ex As Exception
            LogError("CLSFW_PRINTER", "InitializeLocalPrinter errore: " & ex.Message)
            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.STAMPANTE_INIZIALIZZAZIONE_IMPOSSIBILE, _
                  Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : Impossibile inizializzare la stampante - " & ex.Message)
            Throw New Exception("CLSFW_PRINTER: Impossibile inizializzare la stampante")
        End Try
    End Sub

    Private Sub SetWMIPrinterInformation(PrinterName As String)
        ' No query is performed. Placeholder values are set so that Driver and Port stop retrying,
        ' and the PrinterName argument is not used.
        LogWarn("CLSFW_PRINTER", "SetWMIPrinterInformation disabled")

        SetDriver("DriverName undefined")
        SetPort("PortName undefined")
    End Sub

    Private Sub GetRemoteAvaiblePaperSource()
        'define structure that allow to comunicate with the server
        Dim req As New CLSFW_JSONPARSER.CMD_WebSGDGetMedia(Me.Handle, GetNewReqID(), Me.PrinterName, Me.Port)
        Dim rsp As CLSFW_JSONPARSER.WebSGDResponseGetMedia
        Dim trayNamesByIndex As Dictionary(Of Integer, String)
        Try
            'connect to the client
            ConnectWebMode()

            'Send command vai ws
            rsp = CLSFW_JSONPARSER.DeserializeResponseGetMedia(SendWebSGDCommand(req.GetSerializedObject, False))
            ' Status 1 is the client's success code. A failure is reported through Status only:
            ' the available list keeps whatever it already held.
            If rsp.status <> 1 Then
                SetStatus(CLSFW_PUBLICENUM.EnumStatusType.STAMPANTE_ELENCO_ALIMENTAZIONI_NON_TROVATO, _
                      Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : Impossibile ottenere l'elenco delle alimentazioni stampante")
                Throw New Exception("Resource GetMedia: Impossibile ottenere l'elenco delle alimentazioni stampante")
            End If

            'Create a dictionary
            trayNamesByIndex = New Dictionary(Of Integer, String)
            Dim tryIdx As Integer = 0
            'First Add tray names
            Dim traysNames As List(Of String) = rsp.ret.trayNames
            LogDebug("PRINTER", "GetRemoteAvaiblePaperSource: traysNames: " & traysNames.Count)
            ' Tray names and tray ids arrive as two parallel lists and are paired by order. A tray
            ' id that is already present takes no name, so the next new tray takes that name
            ' instead. For example, names [A, B] with ids [1, 1, 2] give 1→A and 2→B.
            For Each tryName As String In traysNames
                LogDebug("PRINTER", "GetRemoteAvaiblePaperSource: trayName: " & tryName)
                trayNamesByIndex.Add(tryIdx, tryName)
                tryIdx = tryIdx + 1
            Next
            'Then in the same order add the trays
            Dim tray As List(Of Integer) = rsp.ret.trays
            LogDebug("PRINTER", "GetRemoteAvaiblePaperSource: trays: " & tray.Count)
            tryIdx = 0
            For Each t As Integer In tray
                Try
                    If Not pAvaiblePaperSource.ContainsKey(t) Then
                        Dim traySourceDesc As String
                        If trayNamesByIndex.ContainsKey(tryIdx) Then
                            traySourceDesc = trayNamesByIndex.Item(tryIdx)
                            tryIdx = tryIdx + 1
                        Else
                            ' When there are more ids than names, the remaining trays get an empty
                            ' description.
                            traySourceDesc = ""
                        End If
                        pAvaiblePaperSource.Add(t, traySourceDesc)
                    End If
                Catch ex As Exception
                    LogDebug("PRINTER", "GetRemoteAvaiblePaperSource: tray: " & t.ToString & " errore: " & ex.Message)
                End Try
            Next

            'disconnette il client
            DisconnectWebMode()
        Catch ex As Exception
            'disconnette il client
            DisconnectWebMode()
            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                  Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            LogDebug("PRINTER", ex.Message)
        End Try
    End Sub

    'Adds the local available paper source of the current printer to this Object
    Private Sub GetLocalAvaiblePaperSource()
        'la paperSources sostanzialmente equivale ai tray presenti sulla stampante
        'e vanno quindi aggiunti nella collezzione a partire dalle impostazioni reperite
        For Each item As System.Drawing.Printing.PaperSource In prtSettings.PaperSources
            ' The dictionary is keyed by RawKind, so a repeated RawKind throws ArgumentException.
            ' That exception is caught by the calling property. This needs prtSettings, which only
            ' InitializeLocalPrinter sets.
            pAvaiblePaperSource.Add(item.RawKind, item.SourceName)
        Next
    End Sub

    Private Sub GetLocalAvaiblePaperSize()
        ' Keyed by paper name, so a repeated name throws ArgumentException to the calling
        ' property.
        For Each item As System.Drawing.Printing.PaperSize In prtSettings.PaperSizes
            pAvaiblePaperSize.Add(item.PaperName, item.RawKind)
        Next
    End Sub

    Public Function GetPaperSizeDescription(paperSize As Integer) As String
        Dim rv As String

        Try
            ' Call ResetStatus to restore status to OK(0)
            ResetStatus()

            TaskWait()

            ' When several names share an id, the first in dictionary order is returned. If there
            ' is no match, the key is Nothing and the standard description table is used instead.
            rv = pAvaiblePaperSize.FirstOrDefault(Function(p) p.Value = paperSize).Key
            If String.IsNullOrEmpty(rv) Then
                rv = PrinterUtility.GetPaperSizeDescription(paperSize)
            End If

        Catch ex As Exception
            ' if exception try to caputre the error with status
            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
        End Try

        Return rv

    End Function

    Public Function GetPaperSourceDescription(PaperSource As Integer) As String
        Dim rv As String = ""

        Try
            TaskWait()

            If rv = "" Then
                ' An unknown tray id throws KeyNotFoundException; it is caught, and an empty
                ' string is returned.
                rv = pAvaiblePaperSource(PaperSource)
            End If

        Catch ex As Exception
            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
        End Try

        Return rv
    End Function

    Public Function GetDuplexDescription(Duplex As Integer) As String
        TaskWait()
        GetDuplexDescription = PrinterUtility.GetDuplexDescription(Duplex)
    End Function

    ''' <summary>
    ''' Dispose logic (mandatory in .NET)
    ''' </summary>
    ''' <remarks>
    ''' Do not remove this function from class because FxCop control will raise a warning
    ''' </remarks>
    Public Overloads Sub Dispose()
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Manage print of server querying the client to print with attached printer
    ''' if not connected to a client this function will rain a silent error
    ''' </summary>
    ''' <summary>The position a printer can have: the requested one in web mode, this machine otherwise.</summary>
    Private Function GetPosition(ByVal Requested As CLSFW_PUBLICENUM.EnumResourcePosition) As CLSFW_PUBLICENUM.EnumResourcePosition
        Return If(WebMode, Requested, CLSFW_PUBLICENUM.EnumResourcePosition.SERVER)
    End Function

    ''' <summary>
    ''' Puts the default printer's name in PrinterName: the client's (command enum_printers) for a CLIENT
    ''' printer, this machine's otherwise. False when there is none.
    ''' </summary>
    Private Function GetDefaultPrinter(ByRef PrinterName As String) As Boolean
        If Position = CLSFW_PUBLICENUM.EnumResourcePosition.CLIENT Then
            Try
                ConnectWebMode()
                Dim cmd As New CLSFW_JSONPARSER.CMD_WebSGDEnumPrinters(Handle, GetNewReqID(), "")
                Dim rsp As CLSFW_JSONPARSER.WebSGDResponseEnumPrinters = CLSFW_JSONPARSER.DeserializeResponseEnumPrinters(SendWebSGDCommand(cmd.GetSerializedObject(), False))
                If rsp.status = 1 AndAlso rsp.ret IsNot Nothing Then
                    For Each p As CLSFW_JSONPARSER.ResponseEnumPrinters In rsp.ret
                        If p.IsDefault Then
                            PrinterName = p.printer
                            Return True
                        End If
                    Next
                End If
                Return False
            Finally
                DisconnectWebMode()
            End Try
        End If
        Dim settings As New System.Drawing.Printing.PrinterSettings()
        PrinterName = settings.PrinterName
        Return settings.IsDefaultPrinter AndAlso Not String.IsNullOrEmpty(PrinterName)
    End Function

    ''' <summary>
    ''' Asks the client agent to print the PDF (command print_pdf); a file of this machine is first copied to
    ''' the client's temp folder.
    ''' </summary>
    Private Sub RemotePrint(ByVal PDFFile As CLSFW_FILE, ByVal Copies As Integer, ByVal PrintRange As String)
        Dim file As CLSFW_FILE = PDFFile
        If file.Position = CLSFW_PUBLICENUM.EnumResourcePosition.SERVER Then
            file = New CLSFW_FILE()
            file.InitializeFromSystemFolder(CLSFW_PUBLICENUM.EnumSystemPath.USERTEMP, PDFFile.FileName)
            PDFFile.CopyTo(file, True)
            If PDFFile.Status <> CLSFW_PUBLICENUM.EnumStatusType.OK Then Throw New Exception(PDFFile.StatusDescription)
        End If
        Try
            ConnectWebMode()
            Dim cmd As New CLSFW_JSONPARSER.CMD_WebSGDPrintPDF(Handle, GetNewReqID(), pPrinterName, UnNormalizePath(file.CompleteFileName, False))
            cmd.parameters.copies = Copies
            cmd.parameters.pageRange = PrintRange
            If CLSFW_JSONPARSER.DeserializeResponse(SendWebSGDCommand(cmd.GetSerializedObject(), False)).status <> 1 Then
                SetStatus(CLSFW_PUBLICENUM.EnumStatusType.STAMPANTE_IMPOSSIBILE_STAMPARE_PDF, _
                    Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : il client non ha stampato il PDF")
                Throw New Exception("CLSFW_PRINTER: il client non ha stampato il PDF")
            End If
        Finally
            DisconnectWebMode()
        End Try
    End Sub

    Public Sub PrintPDFToClient(PDFFile As CLSFW_FILE, _
                         Optional Copies As Integer = 1, _
                         Optional PrintRange As String = "")

        Try
            TaskWait()

            'Pdf can be print only by a remote printer that is sotting on client
            If (Position = CLSFW_PUBLICENUM.EnumResourcePosition.SERVER) Then
                SetStatus(CLSFW_PUBLICENUM.EnumStatusType.STAMPANTE_IMPOSSIBILE_STAMPARE_PDF,
                          Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : Impossibile stampare PDF su questo tipo di stampante")
                ' This Throw is inside the Try, so it is caught below, where the status becomes
                ' ERRORE_SCONOSCIUTO and the exception is thrown again. When RaiseException is
                ' False, errors are reported only through Status.
                If RaiseException Then
                    Throw New Exception("CLSFW_PRINTER: Impossibile stampare PDF su questo tipo di stampante")
                End If

            Else
                RemotePrint(PDFFile, Copies, PrintRange)
            End If

        Catch ex As Exception
            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                  Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            If RaiseException Then
                Throw ex
            End If

        End Try
    End Sub

    Public Overrides Function CopyObject() As CLSFW_VIRTUALRESOURCE
        ' Waiting first ensures that the copy receives final values; the pending task itself is
        ' not copied.
        TaskWait()

        Dim objReturn As CLSFW_PRINTER

        ' Instanziate Default Constructor
        objReturn = New CLSFW_PRINTER

        ' Call SetPropertyFromResource
        objReturn.SetPropertyFromResource(Me)

        ' Return new object
        Return objReturn
    End Function

    Protected Friend Sub AddPaperSize(PaperSize As Integer, Description As String)
        If Not pAvaiblePaperSize.ContainsKey(Description) Then
            pAvaiblePaperSize.Add(Description, PaperSize)
        End If
    End Sub

    Protected Friend Sub RemovePaperSize(PaperSize As Integer)
        ' SingleOrDefault throws InvalidOperationException when more than one name maps to the
        ' same id; the exception propagates to the caller. No match gives an empty key, and
        ' nothing is removed.
        Dim k As String = pAvaiblePaperSize.SingleOrDefault(Function(p) p.Value = PaperSize).Key

        If Not String.IsNullOrEmpty(k) Then
            pAvaiblePaperSize.Remove(k)
        End If
    End Sub

    Protected Friend Sub ClearPaperSize()
        pAvaiblePaperSize.Clear()
    End Sub

    Protected Friend Sub AddPaperSource(PaperSource As Integer, Description As String)
        pAvaiblePaperSource.Add(PaperSource, Description)
    End Sub

    Protected Friend Sub RemovePaperSource(PaperSource As Integer)
        pAvaiblePaperSource.Remove(PaperSource)
    End Sub

    Protected Friend Sub ClearPaperSource()
        pAvaiblePaperSource.Clear()
    End Sub

    Protected Friend Sub SetCanDuplex(CanDuplex As Boolean)
        pCanDuplex = CanDuplex
    End Sub

    Protected Friend Sub SetDuplex(Duplex As CLSFW_PUBLICENUM.EnumDuplex)
        pDuplex = Duplex
    End Sub

    Protected Friend Sub SetIsDefault(IsDefault As Boolean)
        pIsDefault = IsDefault
    End Sub

    Protected Friend Sub SetDriver(Driver As String)
        pDriver = Driver
    End Sub

    Protected Friend Sub SetPort(Port As String)
        pPort = Port
    End Sub

    Protected Friend Sub SetPrinterName(Name As String)
        pPrinterName = Name
    End Sub

    ''' <summary>
    ''' Set all class propertirs from another instance of the class
    ''' </summary>
    Protected Overloads Sub SetPropertyFromResource(ByRef Resource As CLSFW_PRINTER)

        ' Call base classe method to copy property
        MyBase.SetPropertyFromResource(Resource)

        'Properties of the class
        ' Copy property not inizializated in constructor
        pPrinterName = Resource.pPrinterName
        pPaperOrientation = Resource.pPaperOrientation
        pCurrentPaperSize = Resource.pCurrentPaperSize
        pCanDuplex = Resource.pCanDuplex
        pDuplex = Resource.pDuplex
        pCollate = Resource.pCollate
        ' This reads through the property, not the field, so the source's status is reset and it
        ' may attempt a silent initialization. If that fails, the getter returns 0 and 0 is
        ' copied.
        pCurrentPaperSource = Resource.CurrentPaperSource
        pIsDefault = Resource.pIsDefault
        ' These two dictionaries are copied into new instances, so the copy and the source do
        ' not share them. The custom format dictionaries below are copied entry by entry.
        pAvaiblePaperSource = New Dictionary(Of Integer, String)(Resource.pAvaiblePaperSource)
        pAvaiblePaperSize = New Dictionary(Of String, Integer)(Resource.pAvaiblePaperSize)
        pDriver = Resource.pDriver
        pPort = Resource.pPort
        pCurrentPaperSizeIndex = Resource.pCurrentPaperSizeIndex
        For Each p As KeyValuePair(Of String, CLSFW_JSONPARSER.FormInfo) In Resource._pCustomFormats
            _pCustomFormats.Add(p.Key, p.Value)
        Next
        For Each p As KeyValuePair(Of String, Integer) In Resource._pCustomFormatsClientIds
            _pCustomFormatsClientIds.Add(p.Key, p.Value)
        Next

        'Set the flag inizialized to the value of Resource
        Initialized = Resource.Initialized

    End Sub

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

    Public Overrides Function IsClientResourceUsable() As Boolean
        Return MyBase.IsClientResourceUsable()
    End Function

    ''' <summary>
    ''' The printer name arrives Base64-encoded as text and the raw data as Base64 bytes. Invalid
    ''' Base64 throws FormatException. A reply without ret yields Nothing, and a missing reply
    ''' throws ArgumentNullException.
    ''' </summary>
    Private Shared Function CreateDevMode(response As CLSFW_JSONPARSER.WebSGDResponseGetDevMode) As CLSFW_DEVMODE
        If (response Is Nothing) Then
            Throw New ArgumentNullException("response")
        Else
            Dim param As CLSFW_JSONPARSER.ParameterDevMode = response.ret
            If (param Is Nothing) Then
                Return Nothing
            Else
                Dim decodedPrinterName As String = CLSFW_BASE64CODE.DecodeBase64(param.printerName)
                Dim decodedRawData As Byte() = Convert.FromBase64String(param.rawData)
                'get devmode struct
                Dim manager As New DevmodeManager()
                Return manager.Deserialize(decodedRawData, decodedPrinterName)
            End If
        End If
    End Function

    Private Function RemoteGetDefaultDevMode() As CLSFW_DEVMODE
        Try
            'define structure that allow to comunicate with the client
            Dim req As New CLSFW_JSONPARSER.CMD_WebSGDGetDefaultDevMode(Me.Handle, GetNewReqID(), Me.PrinterName)
            'define message variable
            Dim message As String

            'connect to the client
            ConnectWebMode()

            'Send command vai ws
            Dim obj As String = req.GetSerializedObject()
            LogDebug("RemoteGetDefaultDevMode", String.Format("args: {0}", obj))

            message = SendWebSGDCommand(obj, False)
            LogDebug("RemoteGetDefaultDevMode", String.Format("message: {0}", message))

            Dim rsp As CLSFW_JSONPARSER.WebSGDResponseGetDevMode = CLSFW_JSONPARSER.DeserializeResponseGetDevMode(message)
            'Dico al client che può disconnettersi

            DisconnectWebMode()

            ' On any failure the catch block falls through, so the function returns Nothing with
            ' status CLIENT_NON_RISPONDE.
            Return CreateDevMode(rsp)

        Catch ex As Exception
            LogError("RemoteGetDefaultDevMode", ex.Message)

            'disconnette il client
            DisconnectWebMode()

            Dim currentMethod As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.CLIENT_NON_RISPONDE,
                  String.Format("{0} : {1} : Nessuna risposta dal client - {2}",
                    currentMethod.DeclaringType.Name,
                    currentMethod.Name,
                    ex.Message))
        End Try
    End Function

    Private Function RemoteGetDevModeUsingConfigDialog(existingDevmode As CLSFW_DEVMODE) As CLSFW_DEVMODE

        Try
            'define structure that allow to comunicate with the client
            Dim req As New CLSFW_JSONPARSER.CMD_WebSGDGetDevModeUsingConfigDialog(Me.Handle, GetNewReqID(), Me.PrinterName, existingDevmode)
            'define message variable
            Dim message As String

            'connect to the client
            ConnectWebMode()

            'Send command vai ws
            Dim obj As String = req.GetSerializedObject()
            LogDebug("RemoteGetDevModeUsingConfigDialog", String.Format("args: {0}", obj))

            message = SendWebSGDCommand(obj, False)
            LogDebug("RemoteGetDevModeUsingConfigDialog", String.Format("message: {0}", message))

            Dim rsp As CLSFW_JSONPARSER.WebSGDResponseGetDevMode = CLSFW_JSONPARSER.DeserializeResponseGetDevMode(message)
            'Dico al client che può disconnettersi

            DisconnectWebMode()

            Return CreateDevMode(rsp)

        Catch ex As Exception
            LogError("RemoteGetDevModeUsingConfigDialog", ex.Message)

            'disconnette il client
            DisconnectWebMode()

            Dim currentMethod As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.CLIENT_NON_RISPONDE,
                  String.Format("{0} : {1} : Nessuna risposta dal client - {2}",
                    currentMethod.DeclaringType.Name,
                    currentMethod.Name,
                    ex.Message))
        End Try
    End Function


    Private Function RemoteChangeDefaultSettings(devmode As CLSFW_DEVMODE) As Boolean
        Try
            LogDebug("RemoteChangeDefaultSettings", String.Format("printerName {0}", devmode.PrinterName))
            'define structure that allow to comunicate with the client
            Dim req As New CLSFW_JSONPARSER.CMD_WebSGDChangeDevModeDefaultSettings(Me.Handle, GetNewReqID(), devmode)
            'define message variable
            Dim message As String

            'connect to the client
            ConnectWebMode()

            'Send command vai ws
            Dim obj As String = req.GetSerializedObject()
            LogDebug("RemoteChangeDefaultSettings", String.Format("args: {0}", obj))

            message = SendWebSGDCommand(obj, False)
            LogDebug("RemoteChangeDefaultSettings", String.Format("message: {0}", message))

            Dim rsp As Boolean = CLSFW_JSONPARSER.DeserializeResponseChangeDevModeDefaultSettings(message)
            'Dico al client che può disconnettersi

            DisconnectWebMode()

            ' On failure the function falls through and returns False.
            Return rsp

        Catch ex As Exception
            LogError("RemoteChangeDefaultSettings", ex.Message)

            'disconnette il client
            DisconnectWebMode()

            Dim currentMethod As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.CLIENT_NON_RISPONDE,
                  String.Format("{0} : {1} : Nessuna risposta dal client - {2}",
                    currentMethod.DeclaringType.Name,
                    currentMethod.Name,
                    ex.Message))
        End Try
    End Function

    Public Function GetDevModeFromRawData(ByRef bytes As Byte()) As CLSFW_DEVMODE
        TaskWait()
        Dim manager As New DevmodeManager()
        Return manager.Deserialize(bytes, PrinterName)
    End Function

    Public Function GetPaperSizeDescription2(paperSize As Integer, index As Integer) As String
        Dim rv As String

        Try
            ' Call ResetStatus to restore status to OK(0)
            ResetStatus()

            TaskWait()

            ' index is a position in pAvaiblePaperSize. A description is returned only if the id
            ' stored there equals paperSize, and the standard description is preferred over the
            ' stored name. For example, with entries [("A4",9),("Letter",1)], a call with (1,1)
            ' returns the standard text for 1, or "Letter" if that text is empty. A mismatch or an
            ' out-of-range index returns Nothing.
            Dim kvp As KeyValuePair(Of String, Integer) = pAvaiblePaperSize.ElementAt(index)
            If (kvp.Value = paperSize) Then
                rv = PrinterUtility.GetPaperSizeDescription(paperSize)
                If String.IsNullOrEmpty(rv) Then
                    Return kvp.Key
                Else
                    Return rv
                End If
            Else
                Dim warningMessage As String = String.Format("formato '{0}' atteso come '{1}' e trovato come '{2}'", kvp.Key, paperSize, kvp.Value)
                LogWarn("GetPaperSizeDescription2", warningMessage)
            End If

        Catch ex As Exception
            ' if exception try to caputre the error with status
            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
        End Try
    End Function

    Public Property CurrentPaperSizeIndex() As Integer
        Get
            TaskWait()
            Return pCurrentPaperSizeIndex
        End Get
        Set(value As Integer)
            Try
                TaskWait()
                ' The index is stored before ElementAt checks it. An out-of-range value therefore
                ' stays stored while CurrentPaperSize keeps its previous value, and the error is
                ' reported only through Status.
                pCurrentPaperSizeIndex = value
                LogDebug("CurrentPaperSizeIndex.Set", String.Format("BEFORE => index value: {0}", value))
                Dim kvp As KeyValuePair(Of String, Integer) = pAvaiblePaperSize.ElementAt(value)
                LogDebug("CurrentPaperSizeIndex.Set", String.Format("AFTER => format: '{0}', CurrentPaperSize: {1}", kvp.Key, kvp.Value))
                CurrentPaperSize = kvp.Value
            Catch ex As Exception
                LogError("CurrentPaperSizeIndex.Set", String.Format("errore: {0}", ex.Message))
                SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO,
                          Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            End Try
        End Set
    End Property

    Private Function InternalValidateClientCustomFormatSize() As Boolean
        Try
            ' -1 is the "not set" marker. It is the initial value and is also what a client
            ' selection of 0 or an unset index produces.
            If (CurrentPaperSizeIndex = -1) Then
                LogWarn("InternalValidateClientCustomFormatSize", "CurrentPaperSizeIndex non inizializzata")
                Return False
            Else
                Dim message As String = String.Format("curr = {0} = count = {1}", CurrentPaperSizeIndex, pAvaiblePaperSize.Count)
                LogDebug("InternalValidateClientCustomFormatSize", message)
                Dim kvp As KeyValuePair(Of String, Integer) = pAvaiblePaperSize.ElementAt(CurrentPaperSizeIndex)
                LogDebug("InternalValidateClientCustomFormatSize", "1")
                Dim formatName As String = kvp.Key
                LogDebug("InternalValidateClientCustomFormatSize", String.Format(" formatName: {0}", formatName))
                ' Maps the selected server-side format name back to the client's 1-based position
                ' in its own format list. A name that is not in the map throws
                ' KeyNotFoundException, which makes this function return False.
                _pCustomFormatUniqueClientId = _pCustomFormatsClientIds(formatName)
                message = String.Format("CustomFormatUniqueClientId aggiornato col valore '{0}' dal formato client '{1}'", _pCustomFormatUniqueClientId, formatName)
                LogDebug("InternalValidateClientCustomFormatSize", message)
                Return True
            End If
        Catch ex As Exception
            LogError("InternalValidateClientCustomFormatSize", String.Format("errore: {0}", ex.Message))
            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO,
                              Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            Return False
        End Try
    End Function

    Public Overrides Property TeamPortalProcId As Integer
        Get
            Return MyBase.TeamPortalProcId
        End Get
        Set(value As Integer)
            MyBase.TeamPortalProcId = value
        End Set
    End Property

    Public Overrides ReadOnly Property CloudMode As Boolean
        Get
            Return MyBase.CloudMode
        End Get
    End Property

    ''' <summary>
    ''' Initialized at declaration, so these exist before the constructor body runs and even if it
    ''' fails.
    ''' </summary>
    Private ReadOnly _pCustomFormats As IDictionary(Of String, CLSFW_JSONPARSER.FormInfo) = New Dictionary(Of String, CLSFW_JSONPARSER.FormInfo)
    Private ReadOnly _pCustomFormatsClientIds As IDictionary(Of String, Integer) = New Dictionary(Of String, Integer)

    ''' <summary>
    ''' Shared, so the value is common to every printer instance: whichever instance last ran
    ''' InternalValidateClientCustomFormatSize sets it for all.
    ''' </summary>
    Private Shared _pCustomFormatUniqueClientId As Integer = -1
    Private pCurrentPaperSizeIndex As Integer = -1
End Class
