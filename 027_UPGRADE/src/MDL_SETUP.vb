Option Compare Text
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Data.SqlClient
Imports Ionic.Zip
Imports System.Reflection

Module MDL_SETUP
    ' Questo modulo contiene le funzioni e le costanti tipiche di un generico setup
    ' da tenere qui collezionate in un modulo standard modificabile.
    Private mADOConnection As SqlConnection
    Public DriveCollection As Collection
    ''' <summary>
    ''' Default label. Main replaces it, and the three fields after it, when the alternative
    ''' edition's folder exists. SourceDirectory, the uninstall key name and the UninstallString are
    ''' all built from it, so read it only after Main has run.
    ''' </summary>
    Public LabelApplicazione As String = "Jalvotro Enterprise"
    ''' <summary>
    ''' Title of the message boxes shown by this module, so it changes together with
    ''' LabelApplicazione.
    ''' </summary>
    Public LabelMsgboxApplicazione As String = "Jalvotro Enterprise Setup"
    Public RelPathBackupFile As String = "\Backup\GAMMACQ"
    Public BackupFileVuoto As String = "GAMMACQ"
    ''' <summary>
    ''' Set by Main to ApplicationPath and used as the base for the source, script and server-side
    ''' folders.
    ''' </summary>
    Public strCurrentInstLocation As String
    Public JALVOTRO_SPRINT As Boolean = False

    ''' <summary>
    ''' The W entry point writes the value into the StringBuilder, and ReadIniValue passes the
    ''' builder's Capacity as the buffer size in characters, so a longer value comes back cut to
    ''' fit.
    ''' </summary>
    Public Declare Unicode Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringW" (ByVal lpSectionName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Long
    Private Declare Unicode Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringW" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Long

    Public Const S_OK = 0
    ''' <summary>
    ''' HRESULT returned by DllRegisterServer when registration raises any exception.
    ''' </summary>
    Public Const SELFREG_E_TYPELIB = &H80040200
    Public Const CKeyNameDirectorySource As String = "DirectorySource"
    Public Const CKeyNameDirectoryDestination As String = "DirectoryDestination"
    Public Const CKeyNameDirectoryCrystal As String = "DirectoryCrystal"

    Public Const SERVER_RELEASE As String = ""
    Public SourceDirectory As String
    Public DestinationDirectory As String
    Public CrystalDirectory As String
    Public CrystalDirectoryServer As String
    Public ScriptDirectory As String
    Public InstallMode As FRM_SETUP.tsEnumInstallType
    Public UninstallMode As Boolean
    Public OnExecution As Boolean
    Public ApplicationPath As String
    Public SQLServerDataPath As String
    Public BackupDataPhysicalFile As String
    Public BackupLogPhysicalFile As String
    Public PreviousPanel As FRM_SETUP.tsEnumPannelli

    ''' <summary>
    ''' Set by OpenADOConnect to the server it was given, whenever it gets past the empty-database
    ''' check.
    ''' </summary>
    Public Workstation As String
    Public SaLogin As String
    Public SaPassword As String
    ''' <summary>
    ''' Machine name used as the FW97_MACCHINA key by IsUpgradable and DeleteDatabaseEntry; Nothing
    ''' is sent as an empty string.
    ''' </summary>
    Public SaWorkstation As String

    Public SovrascriviTutti As Boolean
    Public NonSovrascrivereNulla As Boolean
    ''' <summary>
    ''' The registration routines in this module only ever set it to True, each time together with a
    ''' line added to MainForm.Txt_ErroriInst.
    ''' </summary>
    Public ErroriInstallazione As Boolean

    Public AvailableSpace As Double
    Public RequiredSpace As Double
    Public Unita As System.IO.DriveInfo

    Public Declare Function LoadLibrary Lib "kernel32" Alias "LoadLibraryA" (ByVal lpLibFileName As String) As Integer
    Public Declare Function GetProcAddress Lib "kernel32" (ByVal hModule As Integer, ByVal lpProcName As String) As Integer
    Public Declare Function CreateProcess Lib "kernel32" Alias "CreateProcessA" (ByVal lpAppName As String, ByVal lpCommandLine As String, ByVal lpProcessAttributes As Integer, ByVal lpThreadAttributes As Integer, ByVal bInheritHandles As Integer, ByVal dwCreationFlags As Integer, ByVal lpEnvironment As Integer, ByVal lpCurrentDirectory As Integer, ByRef lpStartupInfo As StartupInfo, ByRef lpProcessInformation As PROCESS_INFORMATION) As Integer
    Public Declare Function CreateProcessA Lib "kernel32" (ByVal lpApplicationName As Integer, ByVal lpCommandLine As String, ByVal lpProcessAttributes As Integer, ByVal lpThreadAttributes As Integer, ByVal bInheritHandles As Integer, ByVal dwCreationFlags As Integer, ByVal lpEnvironment As Integer, ByVal lpCurrentDirectory As Integer, ByRef lpStartupInfo As StartupInfo, ByRef lpProcessInformation As PROCESS_INFORMATION) As Integer
    Public Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer
    Public Declare Function CreateThread Lib "kernel32" (ByRef lpThreadAttributes As Object, ByVal dwStackSize As Integer, ByVal lpStartAddress As Integer, ByVal lParameter As Integer, ByVal dwCreationFlags As Integer, ByRef lpThreadId As Integer) As Integer
    Public Declare Function CreateThread_ByValParam Lib "kernel32" Alias "CreateThread" (ByVal lpThreadAttributes As Integer, ByVal dwStackSize As Integer, ByVal lpStartAddress As Object, ByVal lpParameter As Integer, ByVal dwCreationFlags As Integer, ByRef lpThreadId As Integer) As Integer
    Public Declare Function OpenProcess Lib "kernel32" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Integer, ByVal dwProcessId As Integer) As Integer
    Public Declare Function WaitForSingleObject Lib "kernel32" (ByVal hHandle As Integer, ByVal dwMilliseconds As Integer) As Integer
    Public Declare Function GetExitCodeThread Lib "kernel32" (ByVal hThread As Integer, ByRef lpExitCode As Integer) As Integer
    Public Declare Function GetExitCodeProcess Lib "kernel32" (ByVal hProcess As Integer, ByRef lpExitCode As Integer) As Integer
    Public Declare Sub ExitThread Lib "kernel32" (ByVal dwExitCode As Integer)
    Public Declare Sub ExitProcess Lib "kernel32" (ByVal uExitCode As Integer)
    Private Declare Function TerminateThread Lib "kernel32" (ByVal hThread As Integer, ByVal dwExitCode As Integer) As Integer
    Public Declare Function FreeLibrary Lib "kernel32" (ByVal hLibModule As Integer) As Integer
    Private Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Private Declare Function GetSystemDirectory Lib "kernel32" Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Private Declare Function GetUserName Lib "advapi32.dll" Alias "GetUserNameA" (ByVal lpBuffer As String, ByRef nSize As Integer) As Integer
    Private Declare Function GetComputerName Lib "kernel32" Alias "GetComputerNameA" (ByVal lpBuffer As String, ByRef nSize As Integer) As Integer

    Private Declare Function SHGetPathFromIDList Lib "shell32.dll" Alias "SHGetPathFromIDListA" (ByVal pidl As Integer, ByVal pszPath As String) As Integer
    Private Declare Function SHGetSpecialFolderLocation Lib "shell32.dll" (ByVal hwndOwner As Integer, ByVal nFolder As Integer, ByRef pidl As ITEMIDLIST) As Integer
    Public Declare Function OSfCreateShellLink Lib "vb6stkit.dll" Alias "fCreateShellLink" (ByVal lpstrFolderName As String, ByVal lpstrLinkName As String, ByVal lpstrLinkPath As String, ByVal lpstrLinkArguments As String, ByVal fPrivate As Integer, ByVal sParent As String) As Integer

    Private Declare Function RegCreateKey Lib "advapi32.dll" Alias "RegCreateKeyA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByRef phkResult As Integer) As Integer
    Private Declare Function RegCreateKeyEx Lib "advapi32.dll" Alias "RegCreateKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal Reserved As Integer, ByVal lpClass As String, ByVal dwOptions As Integer, ByVal samDesired As Integer, ByRef lpSecurityAttributes As SECURITY_ATTRIBUTES, ByRef phkResult As Integer, ByRef lpdwDisposition As Integer) As Integer
    Private Declare Function RegSetValueEx Lib "advapi32.dll" Alias "RegSetValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal Reserved As Integer, ByVal dwType As Integer, ByVal lpData As String, ByVal cbData As Integer) As Integer
    Private Declare Function RegDeleteKey Lib "advapi32.dll" Alias "RegDeleteKeyA" (ByVal hKey As Integer, ByVal lpSubKey As String) As Integer
    Private Declare Function RegEnumKey Lib "advapi32.dll" Alias "RegEnumKeyA" (ByVal hKey As Integer, ByVal dwIndex As Integer, ByVal lpName As String, ByVal cbName As Integer) As Integer

    Private Declare Function RegQueryValueEx Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByVal lpData As String, ByRef lpcbData As Integer) As Integer

    Private Const HKEY_CLASSES_ROOT As Integer = &H80000000
    Private Const HKEY_CURRENT_USER As Integer = &H80000001
    Private Const HKEY_LOCAL_MACHINE As Integer = &H80000002
    Private Const HKEY_USERS As Integer = &H80000003
    ''' <summary>
    ''' Value type for string values; SetKeyValue and RiavviaInstaller write only this type.
    ''' </summary>
    Private Const REG_SZ As Int16 = 1

    ''' <summary>
    ''' CSIDL identifiers that GetSpecialFolder passes to SHGetSpecialFolderLocation;
    ''' CreateShellLink uses the common desktop and common programs entries.
    ''' </summary>
    Public Enum SHFolder
        fldrPrograms = &H2
        fldrControls = &H3
        fldrPrinters = &H4
        fldrPersonal = &H5
        fldrFavorites = &H6
        fldrStartup = &H7
        fldrRecent = &H8
        fldrSendTo = &H9
        fldrBitBucket = &HA
        fldrStartMenu = &HB
        fldrDeskTopDir = &H10
        fldrDrives = &H11
        fldrNetWork = &H12
        fldrNetHood = &H13
        fldrFonts = &H14
        fldrTemplates = &H15
        fldrCommonStartMenu = &H16
        fldrCommonPrograms = &H17
        fldrCommonStartup = &H18
        fldrCommonDeskTopDir = &H19
        fldrCommonAppData = &H1A
    End Enum

    ''' <summary>
    ''' Filled by CreateProcess; after each wait, every caller closes both hProcess and hThread.
    ''' </summary>
    Public Structure PROCESS_INFORMATION
        Dim hProcess As Integer
        Dim hThread As Integer
        Dim dwProcessId As Integer
        Dim dwThreadId As Integer
    End Structure

    Public Structure SECURITY_ATTRIBUTES
        Dim nLength As Integer
        Dim lpSecurityDescriptor As Integer
        Dim bInheritHandle As Integer
    End Structure

    ''' <summary>
    ''' RegisterActiveXEXE sets cb, dwFlags and wShowWindow so the child process starts with its
    ''' window hidden.
    ''' </summary>
    Public Structure StartupInfo
        Dim cb As Integer
        Dim lpReserved As String
        Dim lpDesktop As String
        Dim lpTitle As String
        Dim dwX As Integer
        Dim dwY As Integer
        Dim dwXSize As Integer
        Dim dwYSize As Integer
        Dim dwXCountChars As Integer
        Dim dwYCountChars As Integer
        Dim dwFillAttribute As Integer
        Dim dwFlags As Integer
        Dim wShowWindow As Short
        Dim cbReserved2 As Short
        Dim lpReserved2 As Integer
        Dim hStdInput As Integer
        Dim hStdOutput As Integer
        Dim hStdError As Integer
    End Structure

    Private Structure SHITEMID
        Dim cb As Integer
        Dim abID As Byte
    End Structure

    ''' <summary>
    ''' SHGetSpecialFolderLocation writes an item-id list pointer into the first four bytes of this
    ''' structure, so GetSpecialFolder passes mkid.cb on as that pointer.
    ''' </summary>
    Private Structure ITEMIDLIST
        Dim mkid As SHITEMID
    End Structure

    Public Const CREATE_NEW_CONSOLE As Integer = &H10
    Public Const NORMAL_PRIORITY_CLASS As Integer = &H20
    ''' <summary>
    ''' As a DWORD, -1 is 0xFFFFFFFF, which makes WaitForSingleObject wait with no timeout.
    ''' </summary>
    Public Const INFINITE As Integer = -1
    Public Const STARTF_USESHOWWINDOW As Integer = &H1
    Public Const SW_SHOWNORMAL As Integer = 1
    Public Const SW_HIDE As Short = 0
    Public Const MAX_PATH As Integer = 260

    Public Const ERROR_FILE_NO_ASSOCIATION = 31
    Public Const ERROR_FILE_NOT_FOUND = 2
    Public Const ERROR_PATH_NOT_FOUND = 3
    Public Const ERROR_FILE_SUCCESS = 32
    Public Const ERROR_BAD_FORMAT = 11

    ''' <summary>
    ''' Must be set before any registration routine runs, since failures append their message to its
    ''' Txt_ErroriInst box.
    ''' </summary>
    Public MainForm As FRM_SETUP

    ''' <summary>
    ''' A single double-quote character, used to wrap paths on command lines and checked by
    ''' strUnQuoteString.
    ''' </summary>
    Public Const gstrQUOTE = """"

    ''' <summary>
    ''' Names of the exports that RegisterUnRegisterActiveXComponent looks up with GetProcAddress.
    ''' </summary>
    Public Const PROC_REG = "DllRegisterServer"
    Public Const PROC_UNREG = "DllUnregisterServer"

    Public Const WH_SHELL As Short = 10

    Public Const PWD_KEY = "<PWD_KEY>"

    ''' <summary>
    ''' Results of WaitForSingleObject tested by ShelledAPP; WAIT_TIMEOUT (258) means the interval
    ''' ran out with the object still unsignaled.
    ''' </summary>
    Public Const WAIT_FAILED = &HFFFFFFFF
    Public Const WAIT_OBJECT_0 = 0
    Public Const WAIT_ABANDONED = &H80
    Public Const WAIT_TIMEOUT = 258
    ''' <summary>
    ''' STANDARD_RIGHTS_ALL includes the SYNCHRONIZE right, which WaitForSingleObject needs on the
    ''' handle OpenProcess returns in ShelledAPP.
    ''' </summary>
    Public Const STANDARD_RIGHTS_ALL As Integer = &H1F0000


    ''' <summary>
    ''' Returns the trimmed value, or an empty string when the file does not exist or the section or
    ''' key is missing, because the default passed to the API is empty.
    ''' </summary>
    Public Function ReadIniValue(ByVal IniFileName As String, ByVal SectionName As String, ByVal KeyName As String) As String
        '------------------------------------------------------------------------------------
        'Cerca una chiave all'interno di un file tipo INI
        '-------------------------------------------------------------------------------------

        Dim Lenght As Long
        Dim KeyValue As StringBuilder
        Dim DefaultValue As String

        On Error GoTo ChiudiProcedura

        'Setta le variabili
        KeyValue = New StringBuilder(500)
        DefaultValue = ""

        If Not System.IO.File.Exists(IniFileName) Then Return ""

        '-- Legge il valore della colonna
        Lenght = GetPrivateProfileString(SectionName, KeyName, DefaultValue, KeyValue, KeyValue.Capacity, IniFileName)

        ReadIniValue = Trim(KeyValue.ToString)

        Exit Function
ChiudiProcedura:
        ShowError(Err, "ReadIniValue")
        Exit Function
    End Function

    ''' <summary>
    ''' WritePrivateProfileString creates the file, the section or the key when they are missing, so
    ''' no existence check is needed before writing.
    ''' </summary>
    Public Sub WriteIniValue(ByVal IniFileName As String, ByVal SectionName As String, ByVal KeyName As String, ByVal KeyValue As String)
        '------------------------------------------------------------------------------------
        'Scrive una chiave all'interno di un file tipo INI
        '-------------------------------------------------------------------------------------

        Dim Lenght As Long
        Dim lValue As String

        On Error GoTo ChiudiProcedura

        lValue = Space$(500)

        Lenght = WritePrivateProfileString(SectionName, KeyName, KeyValue, IniFileName)

        Exit Sub
ChiudiProcedura:
        ShowError(Err, "WriteIniValue")
        Exit Sub
    End Sub

    ''' <summary>
    ''' Calls the component's own DllRegisterServer export through
    ''' RegisterUnRegisterActiveXComponent; UnregisterActiveXComponent does the same with
    ''' DllUnregisterServer.
    ''' </summary>
    Public Sub RegisterActiveXComponent(ByVal ActiveXFileName As String)


        On Error GoTo ChiudiProcedura

        RegisterUnRegisterActiveXComponent(ActiveXFileName, PROC_REG)

        Exit Sub
ChiudiProcedura:
        ShowError(Err, "RegisterActiveXComponent")
        Exit Sub
    End Sub

    Public Sub UnregisterActiveXComponent(ByVal ActiveXFileName As String)
        On Error GoTo ChiudiProcedura

        RegisterUnRegisterActiveXComponent(ActiveXFileName, PROC_UNREG)

        Exit Sub
ChiudiProcedura:
        ShowError(Err, "UnRegisterActiveXComponent")
        Exit Sub
    End Sub

    ''' <summary>
    ''' Loads the library, looks up the export named by ProcedureName and runs it on a new native
    ''' thread, then waits for that thread. A file that cannot be loaded, or that lacks the export,
    ''' ends the routine without a message or an entry in the error log; only a failed CreateThread
    ''' is recorded in ErroriInstallazione and Txt_ErroriInst. The library is freed only after the
    ''' thread has ended or been terminated, since the export's code lives inside it.
    ''' </summary>
    Public Sub RegisterUnRegisterActiveXComponent(ByVal ActiveXFileName As String, ByVal ProcedureName As String)

        Dim lLibHandle As Integer
        Dim lprocAddress As Integer
        Dim lThId As Integer
        Dim lhandleThread As Integer
        Dim lWaitResult As Integer
        Dim bExit As Boolean
        Dim lVStack As Object
        Dim Rispota As MsgBoxResult


        On Error GoTo ChiudiProcedura

        lLibHandle = LoadLibrary(ActiveXFileName)

        If lLibHandle = 0 Then
            Exit Sub
        End If

        lprocAddress = GetProcAddress(lLibHandle, ProcedureName)

        If lprocAddress = 0 Then
            FreeLibrary(lLibHandle)
            Exit Sub
        End If

        ' Aggiunto per registrazione sotto NT
        If lprocAddress = 1 Then
            FreeLibrary(lLibHandle)
            Exit Sub
        End If

        ' The export becomes the thread's entry point, started with parameter 0 and default stack
        ' size and flags.
        lVStack = 0

        'Esegue il thread lanciandolo qui


        lhandleThread = CreateThread(lVStack, 0, lprocAddress, 0, 0, lThId)

        'creazione thread non riuscita.
        If lhandleThread = False Then

            ErroriInstallazione = True

            If ProcedureName = PROC_REG Then
                MainForm.Txt_ErroriInst.Text &= "File " & ActiveXFileName & " non registrato." & vbCrLf
            Else
                MainForm.Txt_ErroriInst.Text &= "File " & ActiveXFileName & " non deregistrato." & vbCrLf
            End If
            FreeLibrary(lLibHandle)

            Exit Sub

        End If

        'attende che il thread lanciato termini o va in timeout
        bExit = False
        ' Each wait lasts at most 20000 ms. A signaled thread (WAIT_OBJECT_0) means the export
        ' returned; any other result, including WAIT_TIMEOUT or WAIT_FAILED, brings up the
        ' Retry/Cancel box.
        Do While bExit = False

            lWaitResult = WaitForSingleObject(lhandleThread, 20000)

            If lWaitResult = WAIT_OBJECT_0 Then
                CloseHandle(lhandleThread)
                FreeLibrary(lLibHandle)
                bExit = True
            Else
                Rispota = MsgBox("Timeout nella registrazione.", MsgBoxStyle.Critical Or MsgBoxStyle.RetryCancel, LabelMsgboxApplicazione)
                ' Both answers terminate the thread and wait for it to end before closing its
                ' handle and freeing the library, so no thread is left running code from an
                ' unloaded module. Retry then repeats the whole load-and-run sequence through
                ' recursion, with no limit on the number of retries.
                If Rispota = MsgBoxResult.Retry Then
                    lWaitResult = GetExitCodeThread(lhandleThread, lWaitResult)
                    TerminateThread(lhandleThread, lWaitResult)
                    WaitForSingleObject(lhandleThread, INFINITE)
                    CloseHandle(lhandleThread)
                    FreeLibrary(lLibHandle)
                    bExit = True
                    RegisterUnRegisterActiveXComponent(ActiveXFileName, ProcedureName)
                Else
                    lWaitResult = GetExitCodeThread(lhandleThread, lWaitResult)
                    TerminateThread(lhandleThread, lWaitResult)
                    WaitForSingleObject(lhandleThread, INFINITE)
                    CloseHandle(lhandleThread)
                    FreeLibrary(lLibHandle)
                    bExit = True
                End If
            End If

        Loop


        Exit Sub
ChiudiProcedura:
        ShowError(Err, "RegisterUnRegisterActiveXComponent")
        Exit Sub

    End Sub

    ''' <summary>
    ''' Returns the upper-cased text after the first dot, or Nothing when the name is empty or has
    ''' no dot. For example setup.ocx gives OCX, but a.b.dll gives B.DLL because the search starts
    ''' at the first dot.
    ''' </summary>
    Public Function GetFileExtension(ByVal FileName As String) As String

        Dim FilePunto As Short

        On Error GoTo ChiudiProcedura

        If Len(FileName) = 0 Then
            Exit Function
        End If


        FilePunto = InStr(1, FileName, ".")
        If FilePunto = 0 Then
            Exit Function
        End If

        GetFileExtension = UCase(Mid(FileName, (FilePunto + 1)))

        Exit Function
ChiudiProcedura:
        ShowError(Err, "GetFileExtension")
        Exit Function
    End Function


    ''' <summary>
    ''' True only when GetFileExtension yields exactly DLL or OCX; because that helper cuts at the
    ''' first dot, a name such as a.b.dll returns False.
    ''' </summary>
    Public Function IsActiveXComponent(ByVal FileName As String) As Boolean

        Dim FileExt As String

        On Error GoTo ChiudiProcedura

        FileExt = GetFileExtension(FileName)

        Select Case FileExt
            Case "DLL", "OCX"
                IsActiveXComponent = True
            Case Else
                IsActiveXComponent = False
        End Select


        Exit Function
ChiudiProcedura:
        ShowError(Err, "IsActiveXComponent")
        Exit Function
    End Function

    ''' <summary>
    ''' Imports a registry file by running REGEDIT.EXE from the Windows folder with /s, which makes
    ''' regedit skip its confirmation prompt. The path is wrapped in quotes so that spaces in it
    ''' survive on the command line.
    ''' </summary>
    Public Sub RegisterVBL(ByRef FilePath As String)

        Dim ProcessaInformazioni As PROCESS_INFORMATION
        Dim TInfoProcesso As StartupInfo
        Dim Rispota As Object
        Dim RegeditPath As Object
        Dim ComandoRegistra As String
        Dim lprocesso As Integer
        Dim lWaitResult As Integer
        Dim bExit As Boolean

        On Error GoTo ChiudiProcedura

        RegeditPath = WindowsDirectory() & "\REGEDIT.EXE"
        ComandoRegistra = " /s " & gstrQUOTE & FilePath & gstrQUOTE

        lprocesso = CreateProcess(RegeditPath, ComandoRegistra, 0, 0, 0, NORMAL_PRIORITY_CLASS, 0, 0, TInfoProcesso, ProcessaInformazioni)

        'creazione processo registrazione fallita
        If lprocesso = 0 Then
            Rispota = MsgBox("Non è possibile creare il processo per la registrazione del VBL " & FilePath, MsgBoxStyle.Critical Or MsgBoxStyle.RetryCancel, LabelMsgboxApplicazione)
            ' Retry calls this routine again from the start; Cancel records the failure in
            ' ErroriInstallazione and in the error box.
            If Rispota = MsgBoxResult.Retry Then
                RegisterVBL(FilePath)
            Else
                ErroriInstallazione = True
                MainForm.Txt_ErroriInst.Text &= "File " & FilePath & " non registrato." & vbCrLf
            End If
            Exit Sub
        End If


        'attende che il processo di registrazione VBLib termini o va in timeout
        bExit = False
        Do While bExit = False

            ' Waits in 20-second slices, as RegisterUnRegisterActiveXComponent does; on a timeout
            ' both answers end the regedit process and close its handles, and Retry then starts it
            ' again.
            lWaitResult = WaitForSingleObject(ProcessaInformazioni.hProcess, 20000)

            If lWaitResult = WAIT_OBJECT_0 Then
                CloseHandle(ProcessaInformazioni.hProcess)
                CloseHandle(ProcessaInformazioni.hThread)
                bExit = True
            Else
                Rispota = MsgBox("Timeout nella registrazione.", MsgBoxStyle.Critical Or MsgBoxStyle.RetryCancel, LabelMsgboxApplicazione)
                If Rispota = MsgBoxResult.Retry Then
                    lWaitResult = GetExitCodeProcess(ProcessaInformazioni.hProcess, lWaitResult)
                    TerminateProcess(ProcessaInformazioni.hProcess, lWaitResult)
                    CloseHandle(ProcessaInformazioni.hProcess)
                    CloseHandle(ProcessaInformazioni.hThread)
                    bExit = True
                    RegisterVBL(FilePath)
                Else
                    lWaitResult = GetExitCodeProcess(ProcessaInformazioni.hProcess, lWaitResult)
                    TerminateProcess(ProcessaInformazioni.hProcess, lWaitResult)
                    CloseHandle(ProcessaInformazioni.hProcess)
                    CloseHandle(ProcessaInformazioni.hThread)
                    bExit = True
                End If
            End If

        Loop


        Exit Sub
ChiudiProcedura:
        ShowError(Err, "RegisterVBL")
        Exit Sub

    End Sub

    ''' <summary>
    ''' Applies a registration file directly through the registry API instead of through regedit.
    ''' Every line holding an equals sign becomes a key under HKEY_CLASSES_ROOT whose default string
    ''' value is set to the text after the sign, and lines without one are skipped.
    ''' </summary>
    Public Sub RegisterVBLAdvanced(ByRef VBLFilePath As String)
        Dim Vln As String
        Dim inxEqualSign As Int16
        Dim Key As String
        Dim Value As String
        Dim hNewKey As Integer
        Dim NewHandle As Integer

        On Error GoTo ErrHandler
        '-- Cerca il file
        Dim vreg As New System.IO.FileInfo(VBLFilePath)
        If vreg Is Nothing Then
            MsgBox("File " & VBLFilePath & " non trovato o non trovato o non raggiungibile.", MsgBoxStyle.Critical, LabelMsgboxApplicazione)
            Exit Sub
        End If

        Dim mvReg As System.IO.StreamReader = New System.IO.StreamReader(VBLFilePath)

        'leggo le variabili
        While Not (mvReg.EndOfStream)
            Vln = mvReg.ReadLine
            inxEqualSign = InStr(1, Vln, "=")
            If inxEqualSign > 0 Then
                'il file è stato registrato in precedenza da GIUSVB.EXE
                'questa registrazione crea un duplicato in grado di generare 
                'successivamente errori in frontiera che non parte, bisogna quindi 
                'prima cancellare le chiavi e le sottochiavi precedenti
                Key = Left(Vln, inxEqualSign - 2)
                ' The split assumes exactly one space on each side of the equals sign: for K = V
                ' the sign is at position 3, so the key is Left(line, 1) = K and the value is
                ' Mid(line, 5) = V.
                Value = Mid(Vln, inxEqualSign + 2)
                ' Any key except the two roots triggers a delete of the subkey of
                ' HKEY_CLASSES_ROOT\Licenses named by the text from character 28 on. That prefix
                ' with its trailing backslash is 27 characters, so for
                ' HKEY_CLASSES_ROOT\Licenses\ABC the deleted subkey is ABC. RegDeleteKey removes
                ' only a key that has no subkeys.
                If Key <> "HKEY_CLASSES_ROOT\Licenses" And Key <> "HKEY_CLASSES_ROOT" Then
                    NewHandle = CreateKeyPath("HKEY_CLASSES_ROOT", "HKEY_CLASSES_ROOT\Licenses")
                    hNewKey = RegDeleteKey(NewHandle, Mid(Key, 28))
                    RegCloseKey(NewHandle)
                End If
                ' CreateKeyPath skips the leading HKEY_CLASSES_ROOT segment of Key and opens or
                ' creates each level below it, so this write works for new and existing keys
                ' alike.
                NewHandle = CreateKeyPath("HKEY_CLASSES_ROOT", Key)
                SetKeyValue(NewHandle, "", Value)
                RegCloseKey(NewHandle)
            End If
        End While
        mvReg.Close()

        Exit Sub
ErrHandler:
        ShowError(Err, "RegisterVBLAdvanced")
        ' The reader is closed on the error path as well, so the registration file is not left
        ' open.
        If mvReg IsNot Nothing Then mvReg.Close()
    End Sub

    ''' <summary>
    ''' Runs the executable with /regserver or /unregserver and waits for it. The child gets
    ''' bInheritHandles = 1 and a hidden window, and a timeout or a failed start offers Retry, which
    ''' calls this routine again.
    ''' </summary>
    Public Sub RegisterActiveXEXE(ByRef FilePath As String, Optional ByRef RegUnreg As Boolean = True)
        'Descrizione: Registra o deregistra un file .EXE 
        'Parametri: ActiveXEXEFileName: path del file
        '           RegUnreg: indica se registrare o deregistrare
        'Ritorna: void

        Dim ProcessaInformazioni As PROCESS_INFORMATION
        Dim TInfoProcesso As StartupInfo
        Dim Rispota As Object
        Dim Comando_Registra As String
        Dim lprocesso As Integer
        Dim lWaitResult As Integer
        Dim bExit As Boolean

        On Error GoTo ChiudiProcedura

        If RegUnreg = True Then
            Comando_Registra = "/regserver"
        Else
            Comando_Registra = "/unregserver"
        End If

        ' CreateProcess reads cb as the size of the structure. STARTF_USESHOWWINDOW makes it
        ' honour wShowWindow, here SW_HIDE.
        TInfoProcesso.cb = Len(TInfoProcesso)
        TInfoProcesso.dwFlags = STARTF_USESHOWWINDOW
        TInfoProcesso.wShowWindow = SW_HIDE

        ' With lpApplicationName 0, CreateProcess takes the program from the start of the command
        ' line, which here is the file path followed by the switch.
        lprocesso = CreateProcessA(0, FilePath & " " & Comando_Registra, 0, 0, 1, NORMAL_PRIORITY_CLASS, 0, 0, TInfoProcesso, ProcessaInformazioni)

        'Creazione processo registrazione fallita.
        If lprocesso = 0 Then
            If RegUnreg Then
                Rispota = MsgBox("Non è possibile creare il processo per la registrazione dell'EXE " & FilePath, MsgBoxStyle.Critical Or MsgBoxStyle.RetryCancel, LabelMsgboxApplicazione)
            Else
                Rispota = MsgBox("Non è possibile creare il processo per la deregistrazione dell'EXE " & FilePath, MsgBoxStyle.Critical Or MsgBoxStyle.RetryCancel, LabelMsgboxApplicazione)
            End If
            If Rispota = MsgBoxResult.Retry Then
                RegisterActiveXEXE(FilePath, RegUnreg)
            Else
                ErroriInstallazione = True
                MainForm.Txt_ErroriInst.Text &= "File " & FilePath & " non registrato." & vbCrLf
            End If
            Exit Sub
        End If

        'Attende che il processo di registrazione di activeXEXE termini o va in timeout.
        bExit = False
        Do While bExit = False

            ' Same 20-second wait as the other registration routines; on a timeout both answers
            ' terminate the child and close its handles, and Retry starts it again.
            lWaitResult = WaitForSingleObject(ProcessaInformazioni.hProcess, 20000)

            If lWaitResult = WAIT_OBJECT_0 Then
                CloseHandle(ProcessaInformazioni.hProcess)
                CloseHandle(ProcessaInformazioni.hThread)
                bExit = True
            Else

                If RegUnreg Then
                    Rispota = MsgBox("Timeout nella registrazione del file " & FilePath, MsgBoxStyle.Critical Or MsgBoxStyle.RetryCancel, LabelMsgboxApplicazione)
                Else
                    Rispota = MsgBox("Timeout nella deregistrazione del file " & FilePath, MsgBoxStyle.Critical Or MsgBoxStyle.RetryCancel, LabelMsgboxApplicazione)
                End If
                If Rispota = MsgBoxResult.Retry Then
                    lWaitResult = GetExitCodeProcess(ProcessaInformazioni.hProcess, lWaitResult)
                    TerminateProcess(ProcessaInformazioni.hProcess, lWaitResult)
                    CloseHandle(ProcessaInformazioni.hProcess)
                    CloseHandle(ProcessaInformazioni.hThread)
                    bExit = True
                    RegisterActiveXEXE(FilePath, RegUnreg)
                Else
                    lWaitResult = GetExitCodeProcess(ProcessaInformazioni.hProcess, lWaitResult)
                    TerminateProcess(ProcessaInformazioni.hProcess, lWaitResult)
                    CloseHandle(ProcessaInformazioni.hProcess)
                    CloseHandle(ProcessaInformazioni.hThread)
                    bExit = True
                End If
            End If

        Loop

        Exit Sub
ChiudiProcedura:
        ShowError(Err, "RegisterActiveXEXE")
        Exit Sub

    End Sub

    ''' <summary>
    ''' GetSystemDirectory writes into a 255-space buffer and returns the number of characters
    ''' written, so Left keeps only that part. The function has no declared return type, so its
    ''' result is an Object holding the string.
    ''' </summary>
    Public Function SystemDirectory()
        Dim stringa As String
        Dim SysDir As String
        Dim Lung As Integer
        On Error GoTo ChiudiProcedura

        SysDir = Space(255)
        Lung = GetSystemDirectory(SysDir, 255)

        stringa = Trim(Left(SysDir, Lung))

        Return stringa
ChiudiProcedura:
        ShowError(Err, "SystemDirectory")
        Exit Function
    End Function


    ''' <summary>
    ''' Reads the windir environment variable instead of calling GetWindowsDirectory; RegisterVBL
    ''' and InstallZipOCX build their paths from this value.
    ''' </summary>
    Public Function WindowsDirectory()

        WindowsDirectory = Environ("windir")

    End Function

    ''' <summary>
    ''' Returns My.Computer.Name, the local machine's name.
    ''' </summary>
    Public Function ComputerName() As String

        Dim NomeComputer As String
        Dim ComputerLen As Integer
        On Error GoTo ChiudiProcedura

        NomeComputer = My.Computer.Name
        ComputerLen = 0

        ComputerName = NomeComputer


        Exit Function
ChiudiProcedura:
        ShowError(Err, "ComputerName")
        Exit Function
    End Function


    ''' <summary>
    ''' Creates every missing folder along Path, one level at a time, and returns the DirectoryInfo
    ''' of the last level, or Nothing after an error. For C:\A\B, GetFirstDir supplies C:, then \A,
    ''' then \B, so the loop checks or creates C:, C:\A and C:\A\B. It stops when the text built so
    ''' far equals Path, compared case-insensitively under Option Compare Text.
    ''' </summary>
    Public Function CreatePath(ByRef Path) As System.IO.DirectoryInfo
        Dim MaxPath As String
        Dim ActualPath As String
        Dim NextCharBeg As Short
        Dim NextDir As Object
        Dim Unc As Boolean
        Dim LocalPath As Object

        On Error GoTo ChiudiProcedura
        ActualPath = ""
        NextCharBeg = 1
        Do
            LocalPath = Mid(Path, Len(ActualPath) + 1)
            NextDir = GetFirstDir(LocalPath)
            ActualPath = ActualPath & NextDir
            If Not System.IO.Directory.Exists(ActualPath) Then
                CreatePath = System.IO.Directory.CreateDirectory(ActualPath)
            Else
                CreatePath = New System.IO.DirectoryInfo(ActualPath)
            End If
        Loop Until ActualPath = Path

        Exit Function
ChiudiProcedura:
        CreatePath = Nothing
        ShowError(Err, "CreatePath")
        Exit Function
    End Function

    ''' <summary>
    ''' Returns the leading segment of Path together with any backslash in front of it: C:\A\B gives
    ''' C: because the scan starts at position 2 and stops at the backslash in position 3, and \A\B
    ''' gives \A. A UNC path such as \\srv\share\dir gives \\srv\share, because a server name is not
    ''' a folder that can be created on its own.
    ''' </summary>
    Public Function GetFirstDir(ByRef Path) As Object
        Dim Index As Short

        On Error GoTo ChiudiProcedura
        If IsNothing(Path) Then
            GetFirstDir = Nothing
            Exit Function
        End If

        'Controlla se è un path UNC
        If Left(Path, 2) = "\\" Then
            Index = 3
            Do While Mid(Path, Index, 1) <> "\"
                Index = Index + 1
            Loop

            Index = Index + 1

            ' The length check lets the share name run to the end of the string, as in \\srv\share
            ' with nothing after it.
            Do While (Mid(Path, Index, 1) <> "\" And Len(Path) >= Index)
                Index = Index + 1
            Loop

            GetFirstDir = Left(Path, Index - 1)

            Exit Function
        End If

        'è un path "normale"
        Index = 2
        ' The length check ends the scan at the end of the text when no further backslash follows,
        ' so the last segment is returned whole.
        Do While (Mid(Path, Index, 1) <> "\" And ((Len(Path)) + 1) > Index)
            Index = Index + 1
        Loop

        GetFirstDir = Left(Path, Index - 1)
        Exit Function
ChiudiProcedura:
        ShowError(Err, "GetFirstDir")
        Exit Function
    End Function

    ''' <summary>
    ''' Builds a connection string from the driver label vDSN and opens a SqlConnection with it. An
    ''' empty vDatabase returns Nothing before anything is tried. Under On Error Resume Next,
    ''' neither a failing constructor nor a failing Open stops the function, so the result can be
    ''' Nothing or a closed connection; IsUpgradable treats both of these as upgradable.
    ''' </summary>
    Public Function OpenADOConnect(ByVal vDSN As String, ByVal vServer As String, ByVal vDatabase As String, ByVal vUID As String, ByVal vPWD As String) As SqlConnection
        Dim cn As SqlConnection
        On Error Resume Next
        Dim NomeDsn As String
        OpenADOConnect = Nothing
        If vDatabase = "" Then
            Exit Function
        End If
        ' Ottiene nome DSN Nome DSN reale legato al database SQL
        Select Case vDSN
            Case "Microsoft SQL Server 7/2000"
                NomeDsn = "Provider=MSDATASHAPE;Data Provider=SQLOLEDB;server=" & vServer & ";uid=" & vUID & ";pwd=" & vPWD & ";database=" & vDatabase
            Case "Microsoft SQL Server 6.x"
                NomeDsn = "DSN=GAMMAVB_ADO;SERVER=" & vServer & ";DATABASE=" & vDatabase & ";UID=" & vUID & ";PWD=" & vPWD & ";OLE DB Services=-1"
            Case "IBM DB2 ODBC DRIVER"
            Case "ACUCOBOL DBMAKER 3.5"
                NomeDsn = "DSN=GAMMASV;DATABASE=" & vDatabase & ";UID=SYSADM;PWD="
            Case "SQL AnyWhere 6.x"
                NomeDsn = "DSN=GAMMASV_ANYW;DATABASE=" & vDatabase & ";UID=SYSADM;PWD="
            Case "Microsoft SQL Server 2005"
                NomeDsn = "Data Source=" & vServer & ";Initial Catalog=" & vDatabase & ";User ID=" & vUID & ";Password=" & vPWD & ";"
        End Select

        cn = Nothing
        cn = New SqlConnection(NomeDsn)
        Call cn.Open()

        ' Under Resume Next this line is reached even when Open failed, so Workstation always
        ' records the server that was last tried.
        Workstation = vServer
        OpenADOConnect = cn

        Exit Function

ChiudiProcedura:
        ShowError(Err, "OpenADOConnect")
        Exit Function
    End Function

    ''' <summary>
    ''' Reads the release recorded for this machine, the FW97_RELEASE row whose FW97_MACCHINA equals
    ''' SaWorkstation, and the server release from GetServerVersion, and reports True when the
    ''' machine's release is lower. A missing row counts as 00.00.00. A null or closed connection
    ''' also returns True.
    ''' </summary>
    Public Function IsUpgradable(ByRef Connessione As SqlConnection) As Boolean
        Dim strSQL As String
        Dim RecSet As SqlDataReader
        Dim SQLCmd As SqlCommand
        Dim VersioneDatabase As Object
        Dim VersioneServer As Object

        On Error GoTo ChiudiProcedura

        If Connessione Is Nothing Then
            IsUpgradable = True
            Exit Function
        End If


        If Connessione.State = ConnectionState.Closed Then
            IsUpgradable = True
            Exit Function
        End If

        strSQL = "SELECT * FROM FW97_RELEASE WHERE FW97_MACCHINA = @Macchina"
        SQLCmd = New SqlCommand(strSQL, Connessione)
        SQLCmd.Parameters.AddWithValue("@Macchina", If(SaWorkstation, ""))
        RecSet = SQLCmd.ExecuteReader()

        If RecSet.Read() = False Then
            VersioneDatabase = "00.00.00"
        Else
            VersioneDatabase = RecSet.Item("FW97_VERSIONE").ToString
        End If
        ' The reader is closed before GetServerVersion runs its own command on the same
        ' connection, since a SqlConnection allows only one open reader at a time unless multiple
        ' active result sets are enabled.
        RecSet.Close()

        VersioneServer = GetServerVersion(Connessione)

        ' The comparison is done on the text, which orders releases correctly only because each
        ' part is a two-digit, zero-padded number: 01.02.03 is lower than 01.10.00 since 0 comes
        ' before 1 at the fourth character.
        If VersioneDatabase < VersioneServer Then
            IsUpgradable = True
        Else
            IsUpgradable = False
        End If

        Exit Function
ChiudiProcedura:
        ShowError(Err, "IsUpgradable")
        Exit Function
    End Function

    ''' <summary>
    ''' Deletes this machine's FW97_RELEASE rows, matching the same key that IsUpgradable reads; a
    ''' null or closed connection ends up in the error handler.
    ''' </summary>
    Public Sub DeleteDatabaseEntry(ByRef Connessione As SqlConnection)
        Dim strSQL As String
        Dim SQLCmd As SqlCommand

        On Error GoTo ChiudiProcedura

        strSQL = "DELETE FROM FW97_RELEASE WHERE FW97_MACCHINA = @Macchina"
        SQLCmd = New SqlCommand(strSQL, Connessione)
        SQLCmd.Parameters.AddWithValue("@Macchina", If(SaWorkstation, ""))
        Call SQLCmd.ExecuteNonQuery()

        Exit Sub
ChiudiProcedura:
        ShowError(Err, "DeleteDatabaseEntry")
        Exit Sub

    End Sub

    ''' <summary>
    ''' Returns FW97_VERSIONE from the first row flagged FW97_FLGTIPO = 1, 00.00.00 when no row has
    ''' the flag, and an empty string for a null connection. When several rows carry the flag, the
    ''' server decides which comes first, because the query has no ORDER BY.
    ''' </summary>
    Public Function GetServerVersion(ByRef Connessione As SqlConnection) As String
        Dim strSQL As String
        Dim RecSet As SqlDataReader
        Dim SQLCmd As SqlCommand

        On Error GoTo ChiudiProcedura

        If Connessione Is Nothing Then
            GetServerVersion = ""
            Exit Function
        End If

        strSQL = "SELECT * FROM FW97_RELEASE WHERE FW97_FLGTIPO = 1"
        SQLCmd = New SqlCommand(strSQL, Connessione)
        RecSet = SQLCmd.ExecuteReader()

        If RecSet.Read() = False Then
            GetServerVersion = "00.00.00"
            RecSet.Close()
            Exit Function
        End If

        GetServerVersion = RecSet.Item("FW97_VERSIONE")
        RecSet.Close()

        Exit Function
ChiudiProcedura:
        ShowError(Err, "IsUpgradable")
        Exit Function
    End Function

    ''' <summary>
    ''' Visualizzazione degli errori
    ''' </summary>
    ''' <param name="Errore">Struttura dati contenente informazioni riguardo gli errori</param>
    ''' <param name="Procedura">Nome della procedura in cui si è verificato l'errore</param>
    Public Sub ShowError(ByRef Errore As ErrObject, ByRef Procedura As String)

        ' The message is built from the global Err object, which is the same object callers pass
        ' as Errore; clearing it leaves Err.Number at 0 once the message has been shown.
        MsgBox("Errore: " & CStr(Err.Number) & " " & Err.Description & " " & Procedura, MsgBoxStyle.Critical, "Errore interno")
        Err.Clear()

    End Sub

    ''' <summary>
    ''' Reads the Versione setting from FW95_SETTINGS over the given connection and returns 00.00.00
    ''' when there is no such row. Errors are suppressed by On Error Resume Next and cleared at the
    ''' end, so a failing query never reaches ShowError.
    ''' </summary>
    Public Function ReadVersion(ByRef Workstation As String, ByRef Database As String, ByRef ADOConnection As SqlConnection) As String
        Dim SQLCmd As SqlCommand
        Dim RecSource As SqlDataReader
        Dim VersioneStr As String

        On Error Resume Next
        VersioneStr = "00.00.00"

        Dim strSQL As String
        strSQL = "SELECT FW95_VALORE FROM FW95_SETTINGS WHERE FW95_CODICE = 'Versione'"

        SQLCmd = New SqlCommand(strSQL, ADOConnection)
        RecSource = SQLCmd.ExecuteReader
        If RecSource.Read Then
            ' Concatenating an empty string turns a DBNull value into an empty string instead of
            ' raising an error.
            VersioneStr = RecSource("FW95_VALORE") & ""
            ReadVersion = VersioneStr
        Else
            ReadVersion = "00.00.00"
        End If
        RecSource.Close()
        RecSource = Nothing
        Err.Clear()
    End Function


    ''' <summary>
    ''' Entry point; it derives every source path from the folder the executable runs in, and must
    ''' finish before any other routine here builds a path or a registry name.
    ''' </summary>
    Public Sub Main()
        On Error GoTo ChiudiPRoc

        ApplicationPath = My.Application.Info.DirectoryPath
        ' A trailing backslash appears when the program runs from a drive root such as D:\;
        ' removing it keeps the later concatenations with \... from doubling the separator.
        If Right(ApplicationPath, 1) = "\" Then
            ApplicationPath = Left(ApplicationPath, Len(ApplicationPath) - 1)
        End If


        ' Jalvotro Sprint is detected by the presence of its folder. This must happen before
        ' SourceDirectory and the uninstall key are built, since both use LabelApplicazione.
        If System.IO.Directory.Exists(ApplicationPath & "\Solradex Software\Jalvotro Sprint") Then
            JALVOTRO_SPRINT = True
            LabelApplicazione = "Jalvotro Sprint"
            LabelMsgboxApplicazione = "Jalvotro Sprint Setup"
            RelPathBackupFile = "\Backup\GAMMASPRINT"
            BackupFileVuoto = "GAMMASPRINT"
        End If

        strCurrentInstLocation = ApplicationPath

        CrystalDirectoryServer = strCurrentInstLocation & "\Windows\Crystal"

        ' Built only after the edition check above, so it names the folder of the edition actually
        ' detected.
        SourceDirectory = strCurrentInstLocation & "\Solradex Software\" & LabelApplicazione
        ScriptDirectory = strCurrentInstLocation & "\Script"
        Exit Sub
ChiudiPRoc:
        ' End terminates the whole program after the message, so no later step runs with the path
        ' fields unset.
        ShowError(Err, "Sub Main")
        End
    End Sub

    ''' <summary>
    ''' Creates the entry for the installed programs list under the Uninstall key, named from
    ''' LabelApplicazione, and fills its string values. DestinationDirectory must already be set,
    ''' because the icon, uninstall command and install location are all built from it; the
    ''' uninstall command starts the setup executable with -u and the install folder.
    ''' </summary>
    Public Sub RegisterApplication()

        Dim TheHandle As Integer
        Dim LocalPath As String
        Dim LocalValue As String

        On Error GoTo ChiudiPRoc
        TheHandle = CreateKeyPath("HKEY_LOCAL_MACHINE", "HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion\Uninstall\SolraDex " & LabelApplicazione)

        LocalPath = "DisplayName"
        LocalValue = "SolraDex " & LabelApplicazione
        SetKeyValue(TheHandle, LocalPath, LocalValue)

        LocalPath = "DisplayIcon"
        LocalValue = DestinationDirectory & "\Framework\exe\Startup.exe, -1"
        SetKeyValue(TheHandle, LocalPath, LocalValue)

        LocalPath = "UninstallString"
        LocalValue = DestinationDirectory & "\Framework\exe\" & LabelApplicazione & " Setup.exe -u " & DestinationDirectory
        SetKeyValue(TheHandle, LocalPath, LocalValue)

        LocalPath = "DisplayVersion"
        LocalValue = Right("00" & My.Application.Info.Version.Major, 2) & "." & Right("00" & My.Application.Info.Version.Minor, 2) & "." & Right("00" & My.Application.Info.Version.Revision, 2)
        SetKeyValue(TheHandle, LocalPath, LocalValue)

        LocalPath = "InstallDate"
        ' Assigning a Date to the String converts it with the current culture's short date format.
        LocalValue = Today
        SetKeyValue(TheHandle, LocalPath, LocalValue)

        LocalPath = "InstallLocation"
        SetKeyValue(TheHandle, LocalPath, DestinationDirectory)

        ' CreateKeyPath has already closed the intermediate keys, so only the final key handle
        ' remains to be closed here.
        RegCloseKey(TheHandle)

        Exit Sub
ChiudiPRoc:
        LocalPath = "RegisterApplication"
        ShowError(Err, LocalPath)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Deletes the key that RegisterApplication created. RegDeleteKey succeeds only for a key
    ''' without subkeys, which holds here because RegisterApplication writes only values into it.
    ''' </summary>
    Public Sub UnregisterApplication()

        Dim TheHandle As Integer
        Dim LocalPath As String
        Dim LocalValue As String

        On Error GoTo ChiudiPRoc
        TheHandle = CreateKeyPath("HKEY_LOCAL_MACHINE", "HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion\Uninstall")

        LocalPath = "SolraDex " & LabelApplicazione
        TheHandle = RegDeleteKey(TheHandle, LocalPath)

        Exit Sub
ChiudiPRoc:
        LocalPath = "UnregisterApplication"
        ShowError(Err, LocalPath)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Copies the tree below SourceRegistryPath in HKEY_CLASSES_ROOT to DestinationRegistryPath
    ''' under HKEY_LOCAL_MACHINE, carrying over each subkey's default string value and recursing
    ''' into every subkey it can open. Named values are not copied. The routine has no error handler
    ''' of its own, so any error goes to its caller.
    ''' </summary>
    Public Sub CopyRegistryKey(ByRef SourceRegistryPath As String, ByRef DestinationRegistryPath As String)
        Dim NewKeyHandle As Integer
        Dim lResult As Integer
        Dim hKey As Integer
        Dim HandlerRegIndex As Int16
        Dim sSubKeyName As String
        Dim sValue As String
        Dim sSubKey As String

        HandlerRegIndex = 0
        sSubKeyName = Space(255)

        ' CreateKeyPath creates the source key when it is missing, in which case it has no subkeys
        ' and the loop ends at once.
        NewKeyHandle = CreateKeyPath("HKEY_CLASSES_ROOT", SourceRegistryPath)

        'enumero le sotto chiavi
        Do While (RegEnumKey(NewKeyHandle, HandlerRegIndex, sSubKeyName, 255) = 0)

            ' RegEnumKey returns 0 while HandlerRegIndex is a valid index, so the loop visits
            ' subkeys 0, 1, 2 and so on until a non-zero code reports no more items. It writes a
            ' null-terminated name into the padded buffer, and the text before the null is the
            ' name.
            sSubKeyName = Left(sSubKeyName, InStr(sSubKeyName, Chr(0)) - 1)

            'se la sottochiave ha un valore senza keyname
            If RegOpenKey(NewKeyHandle, sSubKeyName, hKey) = 0 Then
                sValue = Space(255)
                ' Reads up to 255 bytes of the subkey's default value; the text before the first
                ' null is kept, and a value that fills the buffer with no null is kept whole.
                RegQueryValueEx(hKey, "", 0, REG_SZ, sValue, 255)
                If (InStr(sValue, Chr(0)) <> 0) Then
                    sValue = Left(sValue, InStr(sValue, Chr(0)) - 1)
                End If
                lResult = CreateKeyPath("HKEY_LOCAL_MACHINE", DestinationRegistryPath & "\" & sSubKeyName)
                SetKeyValue(lResult, "", sValue)
                RegCloseKey(lResult)
                RegCloseKey(hKey)

                'apro una sottochiave senza valore ma con delle altre sottochiavi
                sSubKey = SourceRegistryPath & "\" & sSubKeyName
                'chiamata ricorsiva
                CopyRegistryKey(sSubKey, DestinationRegistryPath & "\" & sSubKeyName)

            End If

            ' The buffer is refilled with 255 spaces before the next enumeration call, because the
            ' previous name was trimmed in place.
            sSubKeyName = Space(255)
            HandlerRegIndex = HandlerRegIndex + 1
        Loop
        RegCloseKey(NewKeyHandle)

    End Sub
    ''' <summary>
    ''' Opens the key at KeyPath under the predefined root named by FirstLevelKey, creating any
    ''' missing levels, and returns the open handle, which the caller must close with RegCloseKey.
    ''' Only HKEY_LOCAL_MACHINE and HKEY_CLASSES_ROOT are accepted; any other root name returns 0.
    ''' KeyPath may begin with the root's own name, and that segment is skipped.
    ''' </summary>
    Private Function CreateKeyPath(ByRef FirstLevelKey As String, ByRef KeyPath As String) As Integer
        Dim FirstKeyHandle As Integer
        Dim NewKeyHandle As Integer
        Dim LastChar As Short
        Dim NextKey As String
        Dim PrevKeyHandle As Integer

        On Error GoTo ChiudiProcedura

        LastChar = 1

        Select Case FirstLevelKey
            Case "HKEY_LOCAL_MACHINE"
                FirstKeyHandle = HKEY_LOCAL_MACHINE
            Case "HKEY_CLASSES_ROOT"
                FirstKeyHandle = HKEY_CLASSES_ROOT
            Case Else
                Exit Function
        End Select

        Do

            ' LastChar moves past each segment and its backslash: for HKEY_CLASSES_ROOT\Licenses\X
            ' it goes 1, 19, 28, 30, reading HKEY_CLASSES_ROOT, Licenses, X and finally an empty
            ' segment that ends the loop.
            NextKey = GetFirstKey(Mid(KeyPath, LastChar))
            LastChar = LastChar + Len(NextKey) + 1

            If NextKey <> FirstLevelKey Then
                PrevKeyHandle = FirstKeyHandle
                ' Return code 2 (file not found) means the subkey does not exist yet, so it is
                ' created; 0 means it was opened; 1 shows a message and leaves the loop, returning
                ' the handle reached so far. Any other code keeps the current handle and moves on
                ' to the next segment.
                Select Case RegOpenKey(FirstKeyHandle, NextKey, NewKeyHandle)
                    Case 2
                        FirstKeyHandle = CreateKey(FirstKeyHandle, NextKey)
                    Case 0
                        FirstKeyHandle = NewKeyHandle
                    Case 1
                        MsgBox("Si è verificato un errore nell'apertura delle chiave del registro", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
                        Exit Do
                End Select
                ' Each parent handle is closed once its child has been opened, except the
                ' predefined roots, which are constants and are never closed, so only the final
                ' handle stays open.
                If PrevKeyHandle <> FirstKeyHandle And PrevKeyHandle <> HKEY_LOCAL_MACHINE And PrevKeyHandle <> HKEY_CLASSES_ROOT Then RegCloseKey(PrevKeyHandle)
            End If

        Loop While NextKey <> ""

        Return FirstKeyHandle
ChiudiProcedura:
        CreateKeyPath = 0
        ShowError(Err, "CreatePath")
        Exit Function
    End Function

    ''' <summary>
    ''' Returns the first segment of a registry path after removing one leading backslash, so
    ''' \Licenses\X and Licenses\X both give Licenses. A path without a backslash comes back whole,
    ''' and Nothing gives an empty string.
    ''' </summary>
    Public Function GetFirstKey(ByRef KeyPath) As String
        Dim Index As Short

        On Error GoTo ChiudiProcedura
        If IsNothing(KeyPath) Then
            GetFirstKey = ""
            Exit Function
        End If

        If Left(KeyPath, 1) = "\" Then
            KeyPath = Mid(KeyPath, 2, Len(KeyPath) - 1)
        End If

        'Controlla se è un path UNC
        If Left(KeyPath, 2) = "\\" Then
            Index = 3
            Do While Mid(KeyPath, Index, 1) <> "\"
                Index = Index + 1
            Loop

            Index = Index + 1

            Do While Mid(KeyPath, Index, 1) <> "\"
                Index = Index + 1
            Loop

            GetFirstKey = Left(KeyPath, Index - 1)

            Exit Function
        End If

        'è un path "normale"
        Index = 2
        ' The length check stops the scan at the end of the text when no backslash follows, so the
        ' last segment is returned whole and an empty path returns an empty string.
        Do While (Mid(KeyPath, Index, 1) <> "\" And ((Len(KeyPath)) + 1) > Index)
            Index = Index + 1
        Loop

        Return Left(KeyPath, Index - 1)
ChiudiProcedura:
        ShowError(Err, "GetFirstKey")
        Exit Function
    End Function

    ''' <summary>
    ''' Returns the handle written by RegCreateKey, which stays 0 when the call produced none.
    ''' </summary>
    Private Function CreateKey(ByRef ExistingKeyHandle As Integer, ByRef SubKey As String) As Integer
        Dim NewKeyHandle As Integer
        Dim Result As Integer

        On Error GoTo ChiudiProcedura

        Result = RegCreateKey(ExistingKeyHandle, SubKey, NewKeyHandle)

        Return NewKeyHandle
ChiudiProcedura:
        ShowError(Err, "CreateKey")
        Exit Function
    End Function

    Private Sub SetKeyValue(ByRef OpenKey As Integer, ByRef Name As String, ByRef Value As String)
        Dim Result As Integer

        On Error GoTo ChiudiProcedura

        ' The ANSI API counts bytes, which here equals the character count. One is added for the
        ' terminating null.
        Result = RegSetValueEx(OpenKey, Name, 0, REG_SZ, Value, Len(Value) + 1)

        Exit Sub
ChiudiProcedura:
        ShowError(Err, "SetKeyValue")
    End Sub

    ''' <summary>
    ''' Creates two shortcuts named after strLinkName with the .lnk extension, both pointing at
    ''' strLinkPath: one on the all-users desktop and one in the all-users Programs menu, built
    ''' through the cShellLink class.
    ''' </summary>
    Public Sub CreateShellLink(ByVal strLinkPath As String, ByVal strGroupName As String, ByVal strLinkArguments As String, ByVal strLinkName As String, ByVal fPrivate As Boolean, ByRef sParent As String, Optional ByVal fLog As Boolean = True)
        ' With clsShellLink object !
        Dim lCoInit As Integer
        Dim sLinkDir As String
        Dim sNewDir As String
        Dim sWorkPath As String
        Dim sArguments As String

        Dim oApp As Object
        Dim oFold As Object
        Dim oDir As Object
        Dim oItem As Object
        Dim oShF As New cShellLink

        With oShF

            ' DeskTop
            .CreateLink("", GetSpecialFolder(SHFolder.fldrCommonDeskTopDir) & "\" & strLinkName & ".lnk", strLinkPath, "", "", 0, 0, cShellLink.SHOW.Normal)

            .CreateLink("", GetSpecialFolder(SHFolder.fldrCommonPrograms) & "\" & strLinkName & ".lnk", strLinkPath, "", "", 0, 0, cShellLink.SHOW.Normal)

        End With

    End Sub

    ''' <summary>
    ''' Resolves a CSIDL value to its folder path without padding or the terminating null, and
    ''' returns an empty string when either API call fails.
    ''' </summary>
    Public Function GetSpecialFolder(ByVal CSIDL As SHFolder) As String
        Dim r As Long
        Dim IDL As ITEMIDLIST
        Dim sPath As String

        ' ------------------------------------------------------------------------
        '   Si inizializza la variabile IDL utilizzando SHGetSpecialFolderLocation
        '   e il valore corrispondente all'oggetto da trovare. Se tale funzione ha
        '   successo, SHGetPathFromIDList restituisce true e la variabile sPath
        '   conterrà il path dell'oggetto cercato.
        ' ------------------------------------------------------------------------

        On Error GoTo ChiudiProcedura
        ' A return of 0 means success; only then does the item-id list hold a pointer that can be
        ' turned into a path.
        r = SHGetSpecialFolderLocation(0, CSIDL, IDL)
        If r = 0 Then
            sPath = Space(255)
            'Inserito IDL.mkid.cb al posto di IDL.cb
            r = SHGetPathFromIDList(IDL.mkid.cb, sPath)
            If r Then
                Dim sPath2 As String
                sPath2 = Left(sPath, Len(sPath))
                sPath2 = sPath2 & IIf(Right(sPath2, 1) = "\", "", "\")

                Dim s As String
                Dim i As Short
                sPath = ""
                ' The API writes the path followed by a null into the 255-space buffer; copying
                ' characters up to that null drops both the null and the padding.
                For i = 1 To 255
                    s = Mid(sPath2, i, 1)
                    If s <> vbNullChar Then
                        sPath = sPath + s
                    Else
                        Exit For
                    End If
                Next
                GetSpecialFolder = sPath
                Exit Function
            End If
        End If
        GetSpecialFolder = ""
        Exit Function
ChiudiProcedura:
        ShowError(Err, "GetSpecialFolder")
        Exit Function
    End Function

    ''' <summary>
    ''' Trims the text, then removes one pair of surrounding double quotes, so a quoted C:\Prog with
    ''' spaces around it becomes C:\Prog. Text quoted at only one end is returned trimmed but
    ''' otherwise unchanged. The function has no declared return type, so it returns an Object.
    ''' </summary>
    Public Function strUnQuoteString(ByVal strQuotedString As String)
        On Error GoTo ChiudiProcedura

        strQuotedString = Trim(strQuotedString)
        'Se C'è un Quote all'inizio
        If Mid(strQuotedString, 1, 1) = gstrQUOTE Then
            'e anche al fondo
            If Right(strQuotedString, 1) = gstrQUOTE Then
                '...allora togliamo il primo e l'ultimo carattere
                strQuotedString = Mid(strQuotedString, 2, Len(strQuotedString) - 2)
            End If
        End If
        strUnQuoteString = strQuotedString
        Exit Function
ChiudiProcedura:
        ShowError(Err, "strUnQuoteString")
        Exit Function
    End Function

    ''' <summary>
    ''' Conta i file all'interno di una cartella con la possibilità di passare anche le sottocartelle
    ''' </summary>
    ''' <param name="TargetDirPath">Percorso della cartella</param>
    ''' <param name="Recursive">Booleano per verificare che la ricerca avvenga recorsivamente</param>
    ''' <returns>File numbers</returns>
    Public Function GetDirectoryFileCount(ByRef TargetDirPath As String, ByRef Recursive As Boolean) As Short

        Dim FileDyn As System.IO.FileInfo
        Dim SubDir As System.IO.DirectoryInfo
        Dim FileCount As Short

        On Error Resume Next

        FileCount = 0

        Dim Directory As New System.IO.DirectoryInfo(TargetDirPath)

        If Directory Is Nothing Then
            Return FileCount
        End If

        FileCount = Directory.GetFiles.Length

        If Recursive = True Then
            For Each SubDir In Directory.GetDirectories
                FileCount = FileCount + GetDirectoryFileCount(SubDir.FullName, True)
            Next
        End If

        GetDirectoryFileCount = FileCount

        Exit Function

    End Function

    ''' <summary>
    ''' Returns ValIfNull for Nothing, for DBNull, or for a value that is empty after Trim, such as
    ''' three spaces; any other value is returned unchanged. Trim turns non-string values into text
    ''' first, so 0 is kept while an empty string is replaced.
    ''' </summary>
    Public Function NVL(ByVal Valore As Object, ByVal ValIfNull As Object) As Object
        On Error GoTo ChiudiProcedura

        If IsNothing(Valore) Or IsDBNull(Valore) Then
            NVL = ValIfNull
        ElseIf Trim(Valore) = "" Then
            NVL = ValIfNull
        Else
            NVL = Valore
        End If
        Exit Function

ChiudiProcedura:
        MsgBox("NVL", MsgBoxStyle.Critical, LabelMsgboxApplicazione)
        Err.Clear()
        Exit Function
    End Function

    ''' <summary>
    ''' Installs the zip control into the System32 folder only when its OCX is not already there.
    ''' The three DLLs are copied first, overwriting any existing copies, then the OCX, and the OCX
    ''' is registered last, so the DLLs are already present when its registration export runs.
    ''' </summary>
    Private Sub InstallZipOCX()
        Dim VBZip_Control_ocx As String
        Dim Zipdll As String
        Dim Unzdll As String
        Dim Zipit As String
        Dim Origine As String
        Dim Destinazione As String

        On Error GoTo ChiudiProcedura

        If Not System.IO.Directory.Exists(WindowsDirectory()) Then
            MsgBox("Cartella di Windows '" & WindowsDirectory() & "' non riconosciuta.", MsgBoxStyle.Critical, LabelMsgboxApplicazione)
            Exit Sub
        End If


        If Not System.IO.File.Exists(WindowsDirectory() & "\System32\VBZip_Control.ocx") Then

            Origine = SourceDirectory & "\Risorse\Runtime\Zipdll.dll"
            Destinazione = WindowsDirectory() & "\System32\Zipdll.dll"
            System.IO.File.Copy(Origine, Destinazione, True)

            Destinazione = WindowsDirectory() & "\System32\Unzdll.dll"
            Origine = SourceDirectory & "\Risorse\Runtime\Unzdll.dll"
            System.IO.File.Copy(Origine, Destinazione, True)

            Destinazione = WindowsDirectory() & "\System32\Zipit.dll"
            Origine = SourceDirectory & "\Risorse\Runtime\Zipit.dll"
            System.IO.File.Copy(Origine, Destinazione, True)

            Destinazione = WindowsDirectory() & "\System32\VBZip_Control.ocx"
            Origine = SourceDirectory & "\Risorse\Runtime\VBZip_Control.ocx"
            System.IO.File.Copy(Origine, Destinazione, True)


            RegisterActiveXComponent(WindowsDirectory() & "\System32\VBZip_Control.ocx")

        End If
        Exit Sub
ChiudiProcedura:
        ' The message shows the last source and destination paths assigned, which name the copy
        ' that failed when the error comes from a copy.
        MsgBox("Errore: " & CStr(Err.Number) & " - " & Err.Description & vbCrLf & " FileOrigine: " & Origine & vbCrLf & " FileDest: " & Destinazione & vbCrLf & " in InstallZipOCX", MsgBoxStyle.Critical, "Componenti non installati")
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Adds a value under the current user's RunOnce key so that Windows starts the setup
    ''' executable with -MSDE once at the next logon; AnnullaRiavviaInstaller deletes the same
    ''' value.
    ''' </summary>
    Private Sub RiavviaInstaller()

        Dim statusRegistro As Integer
        Dim newHandle As Integer
        Dim valoreStrChiave As String
        Dim nomeValoreAppl As String
        Dim newAppl As String
        Dim dispositionPtr As Integer

        On Error GoTo ChiudiPRoc

        '---------- Apre la chiave in lettura e scrittura ----------
        valoreStrChiave = "Software\Microsoft\Windows\CurrentVersion\Runonce"
        nomeValoreAppl = "Jalvotro Sprint Setup"
        newAppl = My.Application.Info.DirectoryPath & "\Jalvotro Sprint Setup.exe -MSDE "
        statusRegistro = RegCreateKey(HKEY_CURRENT_USER, valoreStrChiave, newHandle)
        ' As in SetKeyValue, the length passed includes the terminating null.
        statusRegistro = RegSetValueEx(newHandle, nomeValoreAppl, 0, REG_SZ, newAppl, Len(newAppl) + 1)

        statusRegistro = RegCloseKey(newHandle)

        Exit Sub
ChiudiPRoc:
        ShowError(Err, "RiavviaInstaller")
        Exit Sub
    End Sub


    Private Sub AnnullaRiavviaInstaller()

        Dim hKey As Integer
        Dim strKey As String
        Dim nomeValoreAppl As String
        Dim statusRegistro As Integer

        On Error GoTo ChiudiPRoc

        '---------- Apre la chiave in lettura e scrittura ----------
        strKey = "Software\Microsoft\Windows\CurrentVersion\Runonce"
        nomeValoreAppl = "Jalvotro Sprint Setup"
        statusRegistro = RegOpenKey(HKEY_CURRENT_USER, strKey, hKey)
        statusRegistro = RegDeleteValue(hKey, nomeValoreAppl)
        statusRegistro = RegCloseKey(hKey)

        Exit Sub
ChiudiPRoc:
        ShowError(Err, "AnnullaRiavviaInstaller")
        Exit Sub
    End Sub


    ''' <summary>
    ''' Starts a command with Shell and waits for its process to end while keeping the setup window
    ''' responsive. It returns the last wait result: WAIT_OBJECT_0 (0) when the process has ended,
    ''' or WAIT_FAILED when the wait could not be done, for example because OpenProcess gave no
    ''' handle.
    ''' </summary>
    Public Function ShelledAPP(ByVal ComandoShell As String) As Integer
        Dim ChildPid As Integer
        Dim ChildPr As Integer
        Dim Result As Integer
        On Error GoTo ChiudiPRoc

        ' Style 1 shows the window normally with focus; Wait is False, so Shell returns the
        ' process id at once and the wait is done below instead.
        ChildPid = Shell(ComandoShell, 1, False)

        ChildPr = OpenProcess(STANDARD_RIGHTS_ALL, 0, ChildPid)
        Do
            Result = WaitForSingleObject(ChildPr, 10)

            ' Each poll waits 10 ms; on a timeout DoEvents lets the form repaint and handle input
            ' before the next poll. WAIT_ABANDONED keeps the loop polling.
            Select Case Result
                Case WAIT_TIMEOUT
                    System.Windows.Forms.Application.DoEvents()

                Case WAIT_ABANDONED

                Case WAIT_FAILED, WAIT_OBJECT_0
                    Exit Do

            End Select
        Loop

        CloseHandle(ChildPr)
        System.Windows.Forms.Application.DoEvents()

        ShelledAPP = Result
        Exit Function

ChiudiPRoc:
        ShowError(Err, "ShelledAPP")
        Exit Function
    End Function

    ''' <summary>
    ''' Registers a .NET assembly for COM through RegistrationServices; SetCodeBase writes the
    ''' file's location into the registration so COM clients can load it from where it sits. Returns
    ''' 0 on success and SELFREG_E_TYPELIB on any exception, including a file that cannot be loaded.
    ''' </summary>
    Public Function DllRegisterServer(ByVal pfile As String) As Integer
        Try
            Dim vSI As System.Runtime.InteropServices.RegistrationServices
            Dim vBln As Boolean
            Dim vAsm As [Assembly]
            vAsm = System.Reflection.Assembly.LoadFrom(pfile)
            vSI = New System.Runtime.InteropServices.RegistrationServices
            vBln = vSI.RegisterAssembly(vAsm, System.Runtime.InteropServices.AssemblyRegistrationFlags.SetCodeBase)
            vAsm = Nothing
            vSI = Nothing
            DllRegisterServer = 0

        Catch ex As Exception
            DllRegisterServer = SELFREG_E_TYPELIB
        End Try
    End Function

    ''' <summary>
    ''' Returns the result of UnregisterAssembly, or False when any exception is raised.
    ''' </summary>
    Public Function DllUnregisterServer(ByVal pfile As String) As Boolean
        Try
            Dim vBln As Boolean
            Dim vAsm As [Assembly]
            Dim vSI As System.Runtime.InteropServices.RegistrationServices
            ' The assembly's bytes are read from its file path, so the file stays free to be
            ' replaced or deleted.
            vAsm = System.Reflection.Assembly.Load(System.IO.File.ReadAllBytes(pfile))
            vSI = New System.Runtime.InteropServices.RegistrationServices
            vBln = vSI.UnregisterAssembly(vAsm)
            vAsm = Nothing
            vSI = Nothing
            DllUnregisterServer = vBln
        Catch ex As Exception
            DllUnregisterServer = False
        End Try
    End Function

    ''' <summary>
    ''' Inside this module, unqualified calls to Right and Left bind to these two functions instead
    ''' of the Visual Basic runtime ones. Right returns the whole string when c is larger than its
    ''' length, so Right of 5 with 2 gives 5, while Right of 005 with 2 gives 05.
    ''' </summary>
    Public Function Right(ByVal s As String, ByVal c As Short) As String
        If s.Length < c Then Return s
        Return s.Substring(s.Length - c, c)
    End Function
    ''' <summary>
    ''' The count is clamped to the length, so Left of ab with 5 gives ab. A negative count makes
    ''' Substring raise ArgumentOutOfRangeException, and a Nothing string raises
    ''' NullReferenceException, both in the calling routine.
    ''' </summary>
    Public Function Left(ByVal s As String, ByVal c As Short) As String
        Return s.Substring(0, Math.Min(s.Length, c))
    End Function

End Module
