' Compares a client installation with its server copy to decide whether the framework, its
' customisations and the updater itself must be updated, and builds the lists of module folders to
' copy. The constructor loads paths from the service's .config file beside the executable. It then
' reads the version string from the configured ini file and the ten-digit build from VERSIONESETUP
' on both sides, and sets IsUpdate, IsUpdatePers and IsUpdaterUpdate, where True means that part
' of the client is current. CreateModuleList and CreateModuleDictionary then use those flags to
' choose which Moduli CSV files in the server's FRAMEWORK\EXE folder to read. UpdateLandaTiaIni
' and SetUninstalJalvotroEntry write the outcome back to the client ini and the registry.
Option Explicit On
Imports System
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Net.Mail
Imports System.ComponentModel

Public Class CheckUpdate
    Implements IDisposable

#Region "Private members"

    ''' <summary>
    ''' clientPath and serverPath are joined by plain concatenation with relative parts such as
    ''' "FRAMEWORK\EXE\", so each must already end with a path separator.
    ''' </summary>
    Private clientPath As String
    Private serverPath As String
    ''' <summary>
    ''' Relative ini path shared by client and server, appended to both clientPath and serverPath;
    ''' LoadConfigSettings drops the first character of the configured value.
    ''' </summary>
    Private jalvotroFileIni As String
    Private crystalClientPath As String
    ''' <summary>
    ''' These three flags are set once by the constructor; True means no update is needed for that
    ''' part, so the module lists are built from the False ones.
    ''' </summary>
    Private isUp As Boolean
    Private isUpPers As Boolean
    Private isUpUpdated As Boolean
    ''' <summary>
    ''' Version strings compared as text; ReadVersion substitutes "00.00.00.0000" when the key is
    ''' empty, so after construction they are never empty.
    ''' </summary>
    Private cliVer As String
    Private serVer As String
    ''' <summary>
    ''' Builds are zero-padded to ten digits so text order matches numeric order, e.g. 42 becomes
    ''' "0000000042", which sorts before "0000000123"; empty when VERSIONESETUP is absent or not
    ''' numeric.
    ''' </summary>
    Private cliBuild As String
    Private serBuild As String


#End Region



#Region "Properties"

    '''<summary>
    ''' Proprietà che restituisce il valore della variabile membro isUpUpdated il quale
    ''' indica se è necessario effettuare l'update dell'updater
    '''</summary>
    Public Property IsUpdaterUpdate As Boolean
        Get
            Return isUpUpdated
        End Get
        Set(ByVal value As Boolean)
            isUpUpdated = value
        End Set
    End Property

    '''<summary>
    ''' Proprietà che restituisce il valore della variabile membro isUp il quale
    ''' indica se è necessario effettuare l'update del framework
    '''</summary>
    Public Property IsUpdate As Boolean
        Get
            Return isUp
        End Get
        Set(ByVal value As Boolean)
            isUp = value
        End Set
    End Property
    '''<summary>
    ''' Proprietà che restituisce il valore della variabile membro isUpPers il quale
    ''' indica se è necessario effettuare l'update delle personalizzazioni
    '''</summary>
    Public Property IsUpdatePers As Boolean
        Get
            Return isUpPers
        End Get
        Set(ByVal value As Boolean)
            isUpPers = value
        End Set
    End Property

    '''<summary>
    ''' Proprietà che gestisce il valore della variabile membro clientVersion
    ''' </summary>
    Public Property ClientVersion As String
        Get
            Return cliVer
        End Get
        Set(ByVal value As String)
            cliVer = value
        End Set
    End Property
    '''<summary>
    ''' Proprietà che gestisce il valore della variabile membro serverVersion
    ''' </summary>
    Public Property ServerVersion As String
        Get
            Return serVer
        End Get
        Set(ByVal value As String)
            serVer = value
        End Set
    End Property

#End Region
#Region "Constructors"
    Public Sub New()
        Dim directoryManuallyCreated As Boolean = False
        Dim e As System.Exception
        Dim acrgOutOfRange As ArgumentOutOfRangeException
        ' Configuration errors are rethrown unchanged, so a bad setting stops construction before
        ' any version is read.
        Try
            Me.LoadConfigSettings()
        Catch acrgOutOfRange
            Throw
        Catch e
            Throw
        End Try
        ' A missing EXE folder is taken as a first install: it is created and
        ' directoryManuallyCreated later forces IsUpdate to False. A failed creation is ignored
        ' and leaves the flag False.
        Try
            If Not Directory.Exists(clientPath + "FRAMEWORK\EXE\") Then
                Directory.CreateDirectory(clientPath + "FRAMEWORK\EXE\")
                directoryManuallyCreated = True
            End If
        Catch
        End Try
        ' ReadVersion rewraps read errors and this call does not catch them, so an unreadable
        ' client or server ini aborts construction.
        Me.cliVer = Me.ReadVersion(clientPath + jalvotroFileIni)
        Me.cliBuild = ""
        Try
            ' Missing file or a non-numeric BuildSetup leaves cliBuild empty; an empty build sorts
            ' before any digits, so against a server build such as "0000000005" the client counts
            ' as older when versions are equal.
            If File.Exists(clientPath + "FRAMEWORK\EXE\VERSIONESETUP") Then Me.cliBuild = Long.Parse(ConfigHelper.IniRead(clientPath + "FRAMEWORK\EXE\VERSIONESETUP", "Setup", "BuildSetup", "", False)).ToString("0000000000")
        Catch
        End Try

        Me.serVer = ReadVersion(serverPath + jalvotroFileIni)
        Me.serBuild = ""
        Try
            If File.Exists(serverPath + "FRAMEWORK\EXE\VERSIONESETUP") Then Me.serBuild = Long.Parse(ConfigHelper.IniRead(serverPath + "FRAMEWORK\EXE\VERSIONESETUP", "Setup", "BuildSetup", "", False)).ToString("0000000000")
        Catch
        End Try
        ' A freshly created EXE folder forces False. Otherwise the result follows CheckVersion,
        ' where True means no framework update.
        Me.IsUpdate = If(Not directoryManuallyCreated AndAlso Me.CheckVersion(), True, False)
        ' Each check runs once here; the properties are writable, so callers may override them
        ' before building module lists.
        Me.IsUpdatePers = Me.CheckVersionPers()
        Me.IsUpdaterUpdate = Me.CheckUpdater()

       
    End Sub

#End Region

#Region "Private Methods"

    'LoadConfiSettings
    ''' <summary>
    ''' Metodo che gestisce la lettura da file di configurazione
    ''' </summary>
    Private Sub LoadConfigSettings()
        ' The config file is looked up in the executable's base directory, not the working
        ' directory; if it is absent the four path fields stay Nothing and no error is raised.
        Dim configFilePath As String = AppDomain.CurrentDomain.BaseDirectory()
        Dim configFileName As String = configFilePath & "JalvotroUpdaterService.exe.config"
        If File.Exists(configFileName) Then
            Try
                Me.clientPath = ConfigHelper.ReadConfigFromFile(configFileName, "JalvotroClientPath")
                Me.serverPath = ConfigHelper.ReadConfigFromFile(configFileName, "JalvotroServerPath")
                Me.crystalClientPath = ConfigHelper.ReadConfigFromFile(configFileName, "CrystalPathClient")
                ' Substring(1) drops the first character of the setting; an empty value throws
                ' ArgumentOutOfRangeException, which is rethrown to the constructor.
                Me.jalvotroFileIni = ConfigHelper.ReadConfigFromFile(configFileName, "LandaTiaFileIniPath").Substring(1)
            Catch acrgOutOfRange As ArgumentOutOfRangeException
                Throw
            Catch e As Exception
                Throw
            End Try
        End If


    End Sub

    ''' <summary>
    ''' Metodo che gestisce la lettura del file di versione
    ''' </summary>
    Private Function ReadVersion(ByVal filename As String) As String
        Dim legge As String = ""
        Try
            legge = ConfigHelper.IniRead(filename, "Setup", "VersioneApp", "", False)
        Catch ex As Exception
            ' Any read failure is rewrapped with the original message appended, so callers see one
            ' exception type.
            Throw New Exception("Errore durante la lettura,o landatia.ini mancante, versione 00.00.00.00 " + ex.Message)
        End Try

        If String.IsNullOrEmpty(legge) Then
            ' Missing or empty VersioneApp reads as the lowest version, so the client compares as
            ' older than a server with a real version.
            legge = "00.00.00.0000"
        End If
        Return legge
    End Function


#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Metodo che controlla la ci sia da eseguire update del framework
    ''' </summary>
    Public Function CheckVersion() As Boolean
        Dim result As Boolean
        ' Uses non-short-circuit And; when either string is empty, which can happen only through
        ' the properties, result keeps its default False.
        If Not String.IsNullOrEmpty(cliVer) And Not String.IsNullOrEmpty(serVer) Then
            ' String.Compare works character by character, so every part needs a fixed width:
            ' "01.10" vs "01.09" ranks correctly, but "1.10" vs "1.9" would rank 1.10 lower.
            If String.Compare(cliVer, serVer) < 0 Then

                result = False
            Else
                'Controllo Build Version
                If (String.Compare(cliVer, serVer) = 0) And (String.Compare(cliBuild, serBuild) < 0) Then
                    result = False
                Else
                    result = True
                End If

            End If

        End If
        Return result
    End Function

    ''' <summary>
    ''' Metodo che controlla la ci sia da eseguire update delle personalizzazioni
    ''' </summary>
    Public Function CheckVersionPers() As Boolean
        Dim result As Boolean
        If Not String.IsNullOrEmpty(cliVer) And Not String.IsNullOrEmpty(serVer) Then
            'Impostazione della variabili
            Dim nCliVerPers As String
            Dim nSerVerPers As String
            Try
                'lettura delle versioni
                nCliVerPers = cliVer.Split(Convert.ToChar("."))(3)
                nSerVerPers = serVer.Split(Convert.ToChar("."))(3)
                ' A seconda della differenza variare tra versione su server e versione su client
                If nCliVerPers < nSerVerPers Then
                    result = False
                    Return result
                End If
                result = True
            Catch ex As Exception
                Throw New Exception("formato versione errato :" + ex.Message)

            End Try
        End If
        Return result
    End Function

    ''' <summary>
    ''' Metodo che controlla la ci sia da eseguire update del updater
    ''' </summary>
    Private Function CheckUpdater() As Boolean
        ' Starts True, so an empty or missing VersioneUpdaterRequired, or any read failure
        ' swallowed below, counts as the updater being current.
        Dim result As Boolean = True
        Try

            Dim serverPath As String = ConfigHelper.ReadConfigFromFile(AppDomain.CurrentDomain.BaseDirectory + "JalvotroUpdaterService.exe.config", "JalvotroServerPath")
            Dim versionString As String = ""
            ' The required updater version is read through the field Me.serverPath, from the
            ' server's VERSIONESETUP.
            Dim updaterServerVersion As String = ConfigHelper.IniRead(Me.serverPath + "FRAMEWORK\EXE\VERSIONESETUP", "Setup", "VersioneUpdaterRequired", "", False)

            If updaterServerVersion <> "" Then
                Dim current As Assembly = System.Reflection.Assembly.GetExecutingAssembly()
                Dim containo As FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(current.Location)

                ' Formats the running assembly's product version as two-digit parts, e.g. 3.2.15
                ' becomes "03.02.15"; the build part goes past two digits from 100 up, which
                ' breaks the fixed-width text order.
                versionString = containo.ProductMajorPart.ToString("00") & "." & containo.ProductMinorPart.ToString("00") & "." & containo.ProductBuildPart.ToString("00")

                ' Required "03.02.10" vs local "03.02.15" compares ≤ 0, so True; required
                ' "03.10.00" ranks higher, so False and the updater needs updating.
                result = String.Compare(updaterServerVersion, versionString) <= 0
            End If

        Catch ex As Exception

        End Try

        Return result
    End Function

    ''' <summary>
    ''' Torna la lista corrispondente ai nomi delle cartelle da copiare.
    ''' </summary>
    Public Function CreateModuleList() As List(Of String)
        Dim listaModuli As New List(Of String)
        Dim filename As String = Nothing

        Dim percorsoEseguibile As String = "FRAMEWORK\EXE\"
        Dim nomeFileProgetto As String
        Dim nomeFileModuli As String = "Moduli.csv"
        Dim nomeFileModuliPers As String = "Moduli_pers.csv"

        ' The pattern needs an underscore, so it matches Moduli_pers.csv but not Moduli.csv; the
        ' loops below skip Moduli_pers.csv so it is never read twice.
        Dim nomeFileModuliProgetto = Directory.EnumerateFiles(Me.serverPath & percorsoEseguibile, "Moduli_*.csv")

        ' Both parts outdated and both files present: Moduli.csv, Moduli_pers.csv, then every
        ' project Moduli_*.csv. If Moduli_pers.csv is missing, control falls to the next branch.
        If Not IsUpdate AndAlso Not Me.IsUpdatePers AndAlso File.Exists(Me.serverPath & percorsoEseguibile & nomeFileModuli) _
            AndAlso File.Exists(serverPath & percorsoEseguibile & nomeFileModuliPers) Then
            listaModuli.AddRange(ConfigHelper.ReadFromJalvotroModuleFile(Me.serverPath + percorsoEseguibile + nomeFileModuli))
            listaModuli.AddRange(ConfigHelper.ReadFromJalvotroModuleFile(Me.serverPath + percorsoEseguibile + nomeFileModuliPers))

            For Each nomeFileProgetto In nomeFileModuliProgetto
                If Path.GetFileName(nomeFileProgetto) <> nomeFileModuliPers Then
                    listaModuli.AddRange(ConfigHelper.ReadFromJalvotroModuleFile(nomeFileProgetto))
                End If
            Next

        ElseIf Not Me.IsUpdate AndAlso File.Exists(Me.serverPath & percorsoEseguibile & nomeFileModuli) Then
            listaModuli.AddRange(ConfigHelper.ReadFromJalvotroModuleFile(Me.serverPath + percorsoEseguibile + nomeFileModuli))

            For Each nomeFileProgetto In nomeFileModuliProgetto
                If Path.GetFileName(nomeFileProgetto) <> nomeFileModuliPers Then
                    listaModuli.AddRange(ConfigHelper.ReadFromJalvotroModuleFile(nomeFileProgetto))
                End If
            Next

        ElseIf Not Me.IsUpdatePers AndAlso File.Exists(Me.serverPath & percorsoEseguibile & nomeFileModuliPers) Then
            listaModuli.AddRange(ConfigHelper.ReadFromJalvotroModuleFile(Me.serverPath + percorsoEseguibile + nomeFileModuliPers))
        End If
        Return listaModuli

    End Function

    ''' <summary>
    ''' Torna la lista corrispondente ai nomi delle cartelle da copiare.
    ''' </summary>
    ''' <param name="column">Specifica il numero della colonna da aggiungere</param>
    Public Function CreateModuleList(ByVal column As Int32) As List(Of String)
        Dim listaModuli As New List(Of String)
        Dim filename As String = Nothing

        Dim percorsoEseguibile As String = "FRAMEWORK\EXE\"
        Dim nomeFileProgetto As String
        Dim nomeFileModuli As String = "Moduli.csv"
        Dim nomeFileModuliPers As String = "Moduli_pers.csv"

        ' Same file selection as the parameterless overload, but each file is read for the given
        ' column only.
        Dim nomeFileModuliProgetto = Directory.EnumerateFiles(serverPath & percorsoEseguibile, "Moduli_*.csv")

        If Not Me.IsUpdate AndAlso Not Me.IsUpdatePers AndAlso File.Exists(serverPath & percorsoEseguibile & nomeFileModuli) _
            AndAlso File.Exists(serverPath & percorsoEseguibile & nomeFileModuliPers) Then
            listaModuli.AddRange(ConfigHelper.ReadFromJalvotroModuleFile(Me.serverPath & percorsoEseguibile & nomeFileModuli, column))
            listaModuli.AddRange(ConfigHelper.ReadFromJalvotroModuleFile(Me.serverPath & percorsoEseguibile & nomeFileModuliPers, column))

            For Each nomeFileProgetto In nomeFileModuliProgetto
                If Path.GetFileName(nomeFileProgetto) <> nomeFileModuliPers Then
                    listaModuli.AddRange(ConfigHelper.ReadFromJalvotroModuleFile(nomeFileProgetto, column))
                End If
            Next

        ElseIf Not Me.IsUpdate AndAlso File.Exists(Me.serverPath & percorsoEseguibile & nomeFileModuli) Then
            listaModuli.AddRange(ConfigHelper.ReadFromJalvotroModuleFile(Me.serverPath & percorsoEseguibile & nomeFileModuli, column))

            For Each nomeFileProgetto In nomeFileModuliProgetto
                If Path.GetFileName(nomeFileProgetto) <> nomeFileModuliPers Then
                    listaModuli.AddRange(ConfigHelper.ReadFromJalvotroModuleFile(nomeFileProgetto, column))
                End If
            Next

        ElseIf Not Me.IsUpdatePers AndAlso File.Exists(Me.serverPath & percorsoEseguibile & nomeFileModuliPers) Then
            listaModuli.AddRange(ConfigHelper.ReadFromJalvotroModuleFile(Me.serverPath & percorsoEseguibile & nomeFileModuliPers, column))
        End If
        Return listaModuli
    End Function

    ''' <summary>
    ''' Torna il dizionario corrispondente ai nomi delle cartelle da copiare.
    ''' </summary>
    Public Function CreateModuleDictionary(ByVal install As Boolean) As Dictionary(Of String, String)
        Dim listaDefaultNome As New List(Of String)
        Dim listaDefaultValore As New List(Of String)
        Dim listaDefault As New Dictionary(Of String, String)

        Dim filename As String = Nothing
        Dim percorsoEseguibile As String = "FRAMEWORK\EXE\"
        Dim nomeFileProgetto As String
        Dim nomeFileModuli As String = "Moduli.csv"
        Dim nomeFileModuliPers As String = "Moduli_pers.csv"

        Dim nomeFileModuliProgetto = Directory.EnumerateFiles(serverPath & percorsoEseguibile, "Moduli_*.csv")

        ' With install True the file choice ignores IsUpdate; otherwise Moduli.csv must exist and
        ' the framework must be outdated. Customisations are added whenever their file exists,
        ' regardless of IsUpdatePers.
        If install OrElse (Not Me.IsUpdate AndAlso File.Exists(serverPath & percorsoEseguibile & nomeFileModuli)) Then
            ' Column 1 supplies names and column 0 values, read from each file in the same order,
            ' so both lists stay index-aligned as long as each file yields the same number of rows
            ' per column.
            listaDefaultNome.AddRange(ConfigHelper.ReadFromJalvotroModuleFile(serverPath & percorsoEseguibile & nomeFileModuli, 1))
            listaDefaultValore.AddRange(ConfigHelper.ReadFromJalvotroModuleFile(serverPath & percorsoEseguibile & nomeFileModuli, 0))

            For Each nomeFileProgetto In nomeFileModuliProgetto
                If Path.GetFileName(nomeFileProgetto) <> nomeFileModuliPers Then
                    listaDefaultNome.AddRange(ConfigHelper.ReadFromJalvotroModuleFile(nomeFileProgetto, 1))
                    listaDefaultValore.AddRange(ConfigHelper.ReadFromJalvotroModuleFile(nomeFileProgetto, 0))
                End If
            Next

            If File.Exists(serverPath & percorsoEseguibile & nomeFileModuliPers) Then
                listaDefaultNome.AddRange(ConfigHelper.ReadFromJalvotroModuleFile(serverPath & percorsoEseguibile & nomeFileModuliPers, 1))
                listaDefaultValore.AddRange(ConfigHelper.ReadFromJalvotroModuleFile(serverPath & percorsoEseguibile & nomeFileModuliPers, 0))
            End If

        End If
        Dim x As Int32

        For x = 0 To listaDefaultValore.Count - 1
            Try
                ' Column 0 becomes the key and column 1 the value. A duplicate key, or a name list
                ' shorter than the value list, throws and that row is skipped, so the first file
                ' listing a key wins, e.g. Moduli.csv over Moduli_pers.csv.
                listaDefault.Add(listaDefaultValore(x), listaDefaultNome(x))

            Catch ex As Exception
                Continue For
            End Try

        Next
        Return listaDefault

    End Function

    ''' <summary>
    ''' Aggiorna LandaTiaIni qualora presente.
    ''' </summary>
    Public Sub UpdateLandaTiaIni()
        Try
            ' Reloads settings so the paths match the current config file before the client ini is
            ' updated with the server version.
            Me.LoadConfigSettings()
            ConfigHelper.UpdateLandaTiaIniProgramVersion(Me.clientPath + jalvotroFileIni, serVer)
        Catch ex As IO.FileNotFoundException
            ' Only when the server has the ini and the client lacks it: the file is copied, its
            ' three Directory keys are pointed at the client paths, and a new
            ' FileNotFoundException naming both paths reports the copy. Other missing-file cases
            ' are swallowed.
            If File.Exists(Me.serverPath + Me.jalvotroFileIni) AndAlso Not File.Exists(Me.clientPath + Me.jalvotroFileIni) Then
                File.Copy(Me.serverPath + Me.jalvotroFileIni, Me.clientPath + Me.jalvotroFileIni)
                ConfigHelper.UpdateLandaTiaIni(Me.clientPath + Me.jalvotroFileIni, "Directory", "DirectoryDestination", Me.clientPath)
                ConfigHelper.UpdateLandaTiaIni(Me.clientPath + Me.jalvotroFileIni, "Directory", "DirectorySource", Me.clientPath)
                ConfigHelper.UpdateLandaTiaIni(Me.clientPath + Me.jalvotroFileIni, "Directory", "DirectoryCrystal", crystalClientPath)
                ' Thrown from inside a Catch block, so the later Catch clauses of this Try do not
                ' intercept it and it reaches the caller.
                Throw New IO.FileNotFoundException("Copiato " + Me.serverPath + Me.jalvotroFileIni + " in " + Me.clientPath + Me.jalvotroFileIni, ex)
            End If

        Catch aorc As ArgumentOutOfRangeException
            ' ArgumentOutOfRangeException, e.g. from an empty ini setting in LoadConfigSettings,
            ' is rethrown; every other exception is swallowed.
            Throw
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Inserisce voce di LandaTia nei programmi disinstallabili.
    ''' </summary>
    ''' <param name="name">Nome della soluzione ad esempio SolraDex Contab</param>
    ''' <param name="destinationDirectory">Directory di installazione della soluzione</param>
    ''' <param name="version">Versione installata della soluzione</param>
    Public Sub SetUninstalJalvotroEntry(ByVal name As String, ByVal destinationDirectory As String, ByVal version As String)
        ' One key per solution name under the machine-wide Uninstall list; SetValue creates the
        ' key if it is missing, and repeating the call for the same name overwrites its values.
        Dim keyName As String = "HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion\Uninstall\" & "SolraDex " & name
        Try
            My.Computer.Registry.SetValue(keyName, "DisplayName", "SolraDex " & name)
            My.Computer.Registry.SetValue(keyName, "DisplayIcon", destinationDirectory & "\Framework\exe\" & "Startup.exe, -1")
            ' destinationDirectory must not end with a separator, since "\Framework\exe\" is
            ' appended, e.g. "C:\App" and name "X" give "C:\App\Framework\exe\X Setup.exe -u
            ' C:\App".
            My.Computer.Registry.SetValue(keyName, "UninstallString", destinationDirectory & "\Framework\exe\" & name & " Setup.exe -u " & destinationDirectory)
            My.Computer.Registry.SetValue(keyName, "DisplayVersion", version)
            ' Written with the current culture's default date format.
            My.Computer.Registry.SetValue(keyName, "InstallDate", Date.Now.ToString())
            My.Computer.Registry.SetValue(keyName, "InstallLocation", destinationDirectory)
        Catch ex As Exception
            Throw
        End Try


    End Sub
#End Region
    Private MySett As Global.JalvotroUpdater.MySettigns

    Private disposedValue As Boolean = False        ' Per rilevare chiamate ridondanti

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' No managed or unmanaged resources are released; the method only records that the
        ' instance was disposed.
        If Not Me.disposedValue Then
            If disposing Then
            End If

        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Questo codice è aggiunto da Visual Basic per implementare in modo corretto il modello Disposable.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Non modificare questo codice. Inserire il codice di pulitura in Dispose(ByVal disposing As Boolean).
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
