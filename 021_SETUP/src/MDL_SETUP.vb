' Runs the non-visual side of an installer. Main reads the command line to choose install,
' automatic (-a), resumed server (-MSDE) or uninstall (-u) mode. It fills the module-level fields
' that FRM_SETUP reads, and it loads an optional plug-in assembly. The helpers read and write INI
' files through the Windows profile API, register COM components, import license keys and
' uninstall entries through advapi32, and launch SQL Server and MSI setups, polling them while the
' UI keeps pumping messages. Most failures go to ShowError message boxes, or are added to the
' form's error text box with ErroriInstallazione set, so the run goes on. Option Compare Text
' makes string =, <> and Select Case comparisons in this module ignore case.
Option Compare Text

Imports SETUP.MDLFW_RUNAS
Imports Ionic.Zip
Imports Microsoft.Win32
Imports System.Text
Imports System.IO
Imports System.ServiceProcess

Module MDL_SETUP
    ''' <summary>
    ''' S_OK and SELFREG_E_TYPELIB are the two results DllRegisterServer returns. The first means
    ''' the assembly was registered; the second is returned when registration throws.
    ''' </summary>
    Public Const S_OK = 0
    Public Const SELFREG_E_TYPELIB = -2147220992

    'ritorno funzioni API Win32
    Public Const RelPathBackupFile As String = "\Backup\GAMMACQ.bak"   'percorso del backup file vuoto
    Public Const BackupFileVuoto As String = "GAMMACQ.bak"             'nome del backup file da copiare

    ' chiavi per settare i vari parametri nel file LandaTia.Ini

    Public Const CKeyNameDirectorySource As String = "DirectorySource"
    Public Const CKeyNameDirectoryDestination As String = "DirectoryDestination"
    Public Const CKeyNameDirectoryCrystal As String = "DirectoryCrystal"
    Public Const CKeyNameRunAsUsername As String = "RunAsUsername"
    Public Const CKeyNameRunAsDomain As String = "RunAsDomain"
    Public Const CKeyNameRunAsPassword As String = "RunAsPassword"

    ' Chiave delle componenti server

    Public Const SERVER_RELEASE As String = ""                           'chiave delle componenti server

    ''' <summary>
    ''' These Win32 values are passed straight to CreateProcess, WaitForSingleObject, the shell and
    ''' the registry calls, so they must equal the values in the Windows headers.
    ''' </summary>
    Public Const CREATE_NEW_CONSOLE As Integer = &H10
    Public Const NORMAL_PRIORITY_CLASS As Integer = &H20
    ''' <summary>
    ''' As a 32-bit DWORD, -1 is 0xFFFFFFFF. WaitForSingleObject treats that as no timeout, so
    ''' ExecCmd blocks until the child process exits.
    ''' </summary>
    Public Const INFINITE As Integer = -1
    Public Const STARTF_USESHOWWINDOW As Integer = &H1
    Public Const SW_SHOWNORMAL As Integer = 1
    Public Const SW_HIDE As Short = 0
    Public Const MAX_PATH As Integer = 260
    Public Const ERROR_FILE_NO_ASSOCIATION As Integer = 31
    Public Const ERROR_FILE_NOT_FOUND As Integer = 2
    Public Const ERROR_PATH_NOT_FOUND As Integer = 3
    Public Const ERROR_FILE_SUCCESS As Integer = 32
    Public Const ERROR_BAD_FORMAT As Integer = 11
    Public Const gstrQUOTE As String = """"
    Public Const PROC_REG As String = "DllRegisterServer"
    Public Const PROC_UNREG As String = "DllUnregisterServer"
    Public Const WH_SHELL As Short = 10
    ''' <summary>
    ''' These are the predefined root key handles. As Integer literals they are negative, but they
    ''' have the bit patterns the API expects. CreateKeyPath compares against them so that it never
    ''' closes a root handle.
    ''' </summary>
    Public Const HKEY_CLASSES_ROOT As Integer = &H80000000
    Public Const HKEY_CURRENT_USER As Integer = &H80000001
    Public Const HKEY_LOCAL_MACHINE As Integer = &H80000002
    Public Const HKEY_USERS As Integer = &H80000003
    Public Const REG_SZ As Short = 1
    Public Const PWD_KEY As String = "PWD_KEY_PLACEHOLDER"

    ''' <summary>
    ''' These are the result codes of WaitForSingleObject. WAIT_OBJECT_0 means the process or thread
    ''' ended. The SQL and MSI helpers treat any result other than WAIT_FAILED, WAIT_ABANDONED or
    ''' WAIT_TIMEOUT as a finished setup.
    ''' </summary>
    Public Const WAIT_FAILED As Integer = -1
    Public Const WAIT_OBJECT_0 As Integer = 0
    Public Const WAIT_ABANDONED As Integer = &H80
    Public Const WAIT_TIMEOUT As Integer = &H102
    ''' <summary>
    ''' &amp;H1F0000 contains SYNCHRONIZE (&amp;H100000). ShelledAPP needs that right on the handle
    ''' from OpenProcess in order to wait on it.
    ''' </summary>
    Public Const STANDARD_RIGHTS_ALL As Integer = &H1F0000

    ''' <summary>
    ''' This state is shared with FRM_SETUP and with later steps of the run. Main and GetPaths fill
    ''' most of it before the form continues, so values read elsewhere depend on those calls having
    ''' run first.
    ''' </summary>
    Public SourceDirectory As String
    Public DestinationDirectory As String
    Public CrystalDirectory As String
    Public CrystalDirectoryServer As String   ' nominativo della directory ove sono copiati i componenti di crystal per la macchina server
    Public ScriptDirectory As String

    Public IsInstallazioneDaRete As Boolean
    ''' <summary>
    ''' Set by Main when -a appears as a separate command-line argument. It selects the INI-driven
    ''' path setup and shows the form straight away.
    ''' </summary>
    Public Authomatic As Boolean
    Public strUtente As String
    Public UtenteIsAdmin As Boolean
    Public INI_UserName As String
    Public INI_Dominio As String
    Public INI_Password As String
    Public InstallFromServer As Boolean
    ''' <summary>
    ''' Set by the -MSDE argument. That is the same flag RiavviaInstaller writes into RunOnce, so a
    ''' setup restarted after a reboot comes back in server install mode.
    ''' </summary>
    Public SetupAlreadyStarted As Boolean
    Public InstallMode As FRM_SETUP.tsEnumInstallType
    Public UninstallMode As Boolean
    Public OnExecution As Boolean
    Public ApplicationPath As String
    Public SQLServerDataPath As String
    Public BackupDataPhysicalFile As String
    Public BackupLogPhysicalFile As String
    Public PreviousPanel As FRM_SETUP.tsEnumPannelli
    Public Workstation As String
    Public SaLogin As String
    Public SaPassword As String
    Public SaWorkstation As String

    Public SovrascriviTutti As Boolean
    Public NonSovrascrivereNulla As Boolean
    ''' <summary>
    ''' The registration helpers set it together with a line added to MainForm.Txt_ErroriInst.
    ''' Nothing in this module clears it.
    ''' </summary>
    Public ErroriInstallazione As Boolean  'Shared bloccante per segnalare errori nella installazione, bloccanti o no
    Public AvailableSpace As Double
    Public RequiredSpace As Double
    Public Unita As IO.DriveInfo
    Public DriveCollection As Collection
    Public strCurrentInstLocation As String
    Public MainForm As FRM_SETUP
    ''' <summary>
    ''' Keeps its default of True unless GetPaths finds a VERSIONESETUP file. In that case it
    ''' becomes True only when TipoPacchetto reads UPGRADE, ignoring case.
    ''' </summary>
    Public UPGRADE As Boolean = True
    Public MIN_REQ As String = ""
    Public VERSIONE_SETUP As String = ""
    Public BUILD_SETUP As String = ""
    Public BUILD_REQUIRED As String = ""
    Public DATA_GENERAZIONE As String = ""
    Public JALVOTRO_SPRINT As Boolean = False
    Public VERSIONESETUPEXIST As Boolean = False
    Public LabelApplicazione As String = "Jalvotro Sprint"
    Public LabelMsgboxApplicazione As String = "Jalvotro Sprint Setup"

    ''' <summary>
    ''' Stays Nothing unless GetCustomDLL finds and creates the plug-in class, so any use must check
    ''' for Nothing first.
    ''' </summary>
    Public ClsCustom As ISetupPrs = Nothing

    ''' <summary>
    ''' Holds the connection object from the last OpenADOConnect call. Each call replaces it.
    ''' </summary>
    Private mADOConnection As SqlClient.SqlConnection


    ''' <summary>
    ''' This is the Unicode profile API. The StringBuilder's capacity is the buffer length in
    ''' characters, and values longer than that are cut to fit.
    ''' </summary>
    Public Declare Unicode Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringW" (ByVal lpSectionName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Long
    Private Declare Unicode Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringW" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Long

    ''' <summary>
    ''' LoadLibrary and GetProcAddress load a component into this process and find its exported
    ''' registration function, which RegisterUnRegisterActiveXComponent then calls. Handles are held
    ''' as 32-bit Integers.
    ''' </summary>
    Public Declare Function LoadLibrary Lib "kernel32" Alias "LoadLibraryA" (ByVal lpLibFileName As String) As Integer
    Public Declare Function GetProcAddress Lib "kernel32" Alias "GetProcAddress" (ByVal hModule As Integer, ByVal lpProcName As String) As Integer

    ''' <summary>
    ''' There are two CreateProcess forms. CreateProcess takes the application name as a String, so
    ''' vbNullString passes NULL. CreateProcessA takes it as an Integer, so 0 passes NULL and the
    ''' command line alone names the program.
    ''' </summary>
    Public Declare Function CreateProcess Lib "kernel32" Alias "CreateProcessA" (ByVal lpAppName As String, ByVal lpCommandLine As String, ByVal lpProcessAttributes As Integer, ByVal lpThreadAttributes As Integer, ByVal bInheritHandles As Integer, ByVal dwCreationFlags As Integer, ByVal lpEnvironment As Integer, ByVal lpCurrentDirectory As Integer, ByRef lpStartupInfo As STARTUPINFO, ByRef lpProcessInformation As PROCESS_INFORMATION) As Integer
    Public Declare Function CreateProcessA Lib "kernel32" (ByVal lpApplicationName As Integer, ByVal lpCommandLine As String, ByVal lpProcessAttributes As Integer, ByVal lpThreadAttributes As Integer, ByVal bInheritHandles As Integer, ByVal dwCreationFlags As Integer, ByVal lpEnvironment As Integer, ByVal lpCurrentDirectory As Integer, ByRef lpStartupInfo As STARTUPINFO, ByRef lpProcessInformation As PROCESS_INFORMATION) As Integer
    Public Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer
    Public Declare Function CreateThread Lib "kernel32" (ByRef lpThreadAttributes As Object, ByVal dwStackSize As Integer, ByVal lpStartAddress As Integer, ByVal lParameter As Integer, ByVal dwCreationFlags As Integer, ByRef lpThreadId As Integer) As Integer
    Public Declare Function CreateThread_ByValParam Lib "kernel32" Alias "CreateThread" (ByVal lpThreadAttributes As Integer, ByVal dwStackSize As Integer, ByVal lpStartAddress As Object, ByVal lpParameter As Integer, ByVal dwCreationFlags As Integer, ByRef lpThreadId As Integer) As Integer
    Public Declare Function OpenProcess Lib "kernel32" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Integer, ByVal dwProcessId As Integer) As Integer
    Public Declare Function WaitForSingleObject Lib "kernel32" (ByVal hHandle As Integer, ByVal dwMilliseconds As Integer) As Integer
    Public Declare Function GetExitCodeThread Lib "kernel32" (ByVal hThread As Integer, ByRef lpExitCode As Integer) As Integer
    Public Declare Function GetExitCodeProcess Lib "kernel32" (ByVal hProcess As Integer, ByRef lpExitCode As Integer) As Integer
    Public Declare Sub ExitThread Lib "kernel32" (ByVal dwExitCode As Integer)
    Public Declare Sub ExitProcess Lib "kernel32" (ByVal uExitCode As Integer)
    Public Declare Function FreeLibrary Lib "kernel32" (ByVal hLibModule As Integer) As Integer

    Private Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Private Declare Function GetSystemDirectory Lib "kernel32" Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

    Private Declare Function GetUserName Lib "advapi32.dll" Alias "GetUserNameA" (ByVal lpBuffer As String, ByRef nSize As Integer) As Integer
    Private Declare Function GetComputerName Lib "kernel32" Alias "GetComputerNameA" (ByVal lpBuffer As String, ByRef nSize As Integer) As Integer

    Private Declare Function SHGetPathFromIDList Lib "shell32.dll" Alias "SHGetPathFromIDListA" (ByVal pidl As Integer, ByVal pszPath As String) As Integer
    Private Declare Function SHGetSpecialFolderLocation Lib "shell32.dll" (ByVal hwndOwner As Integer, ByVal nFolder As Integer, ByRef pidl As ITEMIDLIST) As Integer

    Private Declare Function RegCreateKey Lib "advapi32.dll" Alias "RegCreateKeyA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByRef phkResult As Integer) As Integer
    Private Declare Function RegCreateKeyEx Lib "advapi32.dll" Alias "RegCreateKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal reserved As Integer, ByVal lpClass As String, ByVal dwOptions As Integer, ByVal samDesired As Integer, ByRef lpSecurityAttributes As SECURITY_ATTRIBUTES, ByRef phkResult As Integer, ByRef lpdwDisposition As Integer) As Integer
    Private Declare Function RegSetValueEx Lib "advapi32.dll" Alias "RegSetValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal reserved As Integer, ByVal dwType As Integer, ByVal lpData As String, ByVal cbData As Integer) As Integer
    Private Declare Function RegDeleteKey Lib "advapi32.dll" Alias "RegDeleteKeyA" (ByVal hKey As Integer, ByVal lpSubKey As String) As Integer
    Private Declare Function RegEnumKey Lib "advapi32.dll" Alias "RegEnumKeyA" (ByVal hKey As Integer, ByVal dwIndex As Integer, ByVal lpName As String, ByVal cbName As Integer) As Integer
    Private Declare Function RegQueryValueEx Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByRef lpData As Object, ByRef lpcbData As Integer) As Integer


    ''' <summary>
    ''' Reads one value into a 500-character buffer and returns it trimmed. A missing file, section
    ''' or key gives the empty default. If a runtime error occurs, Silent suppresses the message and
    ''' the function returns Nothing, which is why GetPaths appends an empty string before trimming.
    ''' </summary>
    Public Function ReadIniValue(ByVal IniFileName As String, ByVal SectionName As String, ByVal KeyName As String, Optional ByVal Silent As Boolean = False) As String

        On Error GoTo ErrorHandler

        Dim FuncRetVal As Long
        Dim CRetVal As StringBuilder = New StringBuilder(500)
        Dim DefVal As String
        Dim Ustr As String

        DefVal = ""

        FuncRetVal = GetPrivateProfileString(SectionName, KeyName, DefVal, CRetVal, CRetVal.Capacity, IniFileName)
        Ustr = CRetVal.ToString()
        Return Trim(Ustr)
        Exit Function

ErrorHandler:

        If Not Silent Then ShowError(Err, "ReadIniValue")

    End Function


    ''' <summary>
    ''' This flag is module-wide. Only the first WriteIniValue call in a process checks for and
    ''' creates a file, whatever file or section later calls name.
    ''' </summary>
    Private bol_landatiaini_checked As Boolean

    ''' <summary>
    ''' WritePrivateProfileString adds missing sections and keys itself. The CreateTSini call
    ''' beforehand makes sure the file already exists as UTF-16, because the Unicode profile API
    ''' keeps the encoding of an existing file. Write failures are not reported, because the return
    ''' value is not checked.
    ''' </summary>
    Public Sub WriteIniValue(ByVal IniFileName As String, ByVal SectionName As String, ByVal KeyName As String, ByVal KeyValue As String)

        On Error GoTo ErrorHandler

        If Not bol_landatiaini_checked Then
            CreateTSini(IniFileName, SectionName)
            bol_landatiaini_checked = True
        End If

        Dim FuncRetVal As Long
        Dim CKeyValue As String = KeyValue
        FuncRetVal = WritePrivateProfileString(SectionName, KeyName, CKeyValue, IniFileName)
        Exit Sub
ErrorHandler:
        ShowError(Err, "WriteIniValue")
    End Sub


    ''' <summary>
    ''' When pFilePath is absent, creates it with only the bracketed section header, encoded by
    ''' Encoding.Unicode with a byte order mark. An existing file is left untouched. Returns False
    ''' only when creating throws, and WriteIniValue ignores the result.
    ''' </summary>
    Private Function CreateTSini(ByVal pFilePath As String, ByVal SectionName As String) As Boolean
        Try

            If IO.File.Exists(pFilePath) = False Then

                Using sw As New StreamWriter(pFilePath, True, System.Text.Encoding.Unicode)
                    sw.Write("[" & SectionName & "]")
                    sw.Close()
                End Using

            End If

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' ActiveX executables register themselves through the /regserver switch, and ExecCmd waits for
    ''' them. Other components go through RegisterUnRegisterActiveXComponent, which runs their
    ''' DllRegisterServer export.
    ''' </summary>
    Public Sub RegisterActiveXComponent(ByVal ActiveXFileName As String, ByVal ActiveXEXE As Boolean)

        On Error GoTo ErrorHandler

        If ActiveXEXE Then

            ExecCmd(ActiveXFileName & " /regserver")

        Else

            RegisterUnRegisterActiveXComponent(ActiveXFileName, PROC_REG)

        End If

        Exit Sub

ErrorHandler:

        ShowError(Err, "RegisterActiveXComponent")

    End Sub

    ''' <summary>
    ''' Mirrors RegisterActiveXComponent: executables get /unregserver, and libraries get their
    ''' DllUnregisterServer export run.
    ''' </summary>
    Public Sub UnregisterActiveXComponent(ByVal ActiveXFileName As String, ByVal ActiveXEXE As Boolean)

        On Error GoTo ErrorHandler

        If ActiveXEXE Then

            ExecCmd(ActiveXFileName & " /unregserver")

        Else

            RegisterUnRegisterActiveXComponent(ActiveXFileName, PROC_UNREG)

        End If

        Exit Sub

ErrorHandler:

        ShowError(Err, "UnRegisterActiveXComponent")

    End Sub

    ''' <summary>
    ''' Starts the command line with inherited handles at normal priority, then blocks until the
    ''' process ends, so the form does not repaint during the wait. GetExitCodeProcess overwrites
    ''' ReturnCode with the exit code. Any nonzero code is shown in a message box; zero stays
    ''' silent.
    ''' </summary>
    Public Sub ExecCmd(ByVal CommandLineToExecute As String)

        Dim pi As PROCESS_INFORMATION
        Dim si As STARTUPINFO
        Dim ReturnCode As Integer

        ' CreateProcess reads cb to know the size of the STARTUPINFO, so it must be set from Len
        ' before the call.
        si.cb = Len(si)

        ReturnCode = CreateProcess(vbNullString, CommandLineToExecute, 0, 0, 1, NORMAL_PRIORITY_CLASS, 0, Nothing, si, pi)
        ReturnCode = WaitForSingleObject(pi.hProcess, INFINITE)
        GetExitCodeProcess(pi.hProcess, ReturnCode)
        CloseHandle(pi.hThread)
        CloseHandle(pi.hProcess)

        If ReturnCode Then

            MsgBox("Exit code from " & CommandLineToExecute & " : " & CStr(ReturnCode), MsgBoxStyle.Exclamation)

        End If

    End Sub

    ''' <summary>
    ''' Loads the library, finds the export named by ProcedureName (DllRegisterServer or
    ''' DllUnregisterServer), and runs it on a new native thread whose start address is that export.
    ''' This works because the export takes no arguments. The call returns silently if the library
    ''' does not load or the export is missing. A thread that cannot be created, or a failed wait,
    ''' is recorded in the form's error box and in ErroriInstallazione.
    ''' </summary>
    Public Sub RegisterUnRegisterActiveXComponent(ByVal ActiveXFileName As String, ByVal ProcedureName As String)

        Dim hLib As Integer
        Dim hSubLib As Integer = 0

        On Error GoTo ErrorHandler

        Dim hProc As Integer
        Dim hThread As Integer
        Dim ThreadID As Integer
        Dim ReturnCode As Integer

        Dim RetVal As Boolean


        ' For this one control, unicows.dll from the same folder is loaded first and freed
        ' together with the control. String.IndexOf is not affected by Option Compare Text, so
        ' this name match is case-sensitive.
        If IO.Path.GetFileName(ActiveXFileName).Trim.IndexOf("zHexUniControls42.ocx") > -1 Then
            Dim s As String = IO.Path.GetDirectoryName(ActiveXFileName) + "\unicows.dll"
            hSubLib = LoadLibrary(s)
        End If
        hLib = LoadLibrary(ActiveXFileName)

        If hLib = 0 Then

            Exit Sub

        End If

        hProc = GetProcAddress(hLib, ProcedureName)

        ' GetProcAddress gives 0 when the export is absent. Both 0 and 1 end the call here, after
        ' what was loaded has been freed, and no error is recorded.
        If hProc = 0 Or hProc = 1 Then

            FreeLibrary(hLib)
            If hSubLib <> 0 Then FreeLibrary(hSubLib)
            Exit Sub

        End If

        ' A result of 0 means no thread was started. ThreadID receives the new thread's id but is
        ' not used afterwards.
        hThread = CreateThread(0, 0, hProc, 0, 0, ThreadID)

        If hThread = 0 Then

            ErroriInstallazione = True

            ' IIf adds "de" only when unregistering, so the message reads "non registrato" or "non
            ' deregistrato".
            MainForm.Txt_ErroriInst.Text = MainForm.Txt_ErroriInst.Text & "File " & ActiveXFileName & " non " & IIf(ProcedureName = PROC_REG, "", "de") & "registrato." & vbCrLf
            FreeLibrary(hLib)
            If hSubLib <> 0 Then FreeLibrary(hSubLib)
            Exit Sub

        End If

        RetVal = False

        Do Until RetVal = True

            ' Each wait lasts up to 20 seconds. WAIT_OBJECT_0 means the export has returned, so
            ' the thread handle and both libraries are released. WAIT_FAILED is logged and ends
            ' the loop. Any other code, such as a timeout, hands the choice to the user.
            ReturnCode = WaitForSingleObject(hThread, 20000)

            Select Case ReturnCode

                Case WAIT_OBJECT_0

                    CloseHandle(hThread)
                    FreeLibrary(hLib)
                    If hSubLib <> 0 Then FreeLibrary(hSubLib)

                    ' ritorno per uscire dal ciclo Loop

                    RetVal = True

                    ' Registrazione ok. Vedi Retval

                Case WAIT_FAILED

                    ErroriInstallazione = True

                    If ProcedureName = PROC_REG Then

                        MainForm.Txt_ErroriInst.Text = MainForm.Txt_ErroriInst.Text & "File " & ActiveXFileName & " non registrato." & vbCrLf

                    Else

                        MainForm.Txt_ErroriInst.Text = MainForm.Txt_ErroriInst.Text & "File " & ActiveXFileName & " non deregistrato." & vbCrLf

                    End If

                    CloseHandle(hThread)
                    RetVal = True

                    ' andare avanti anche se non registrato

                Case Else

                    ' Critical plus vbOKCancel (1) plus vbYesNo (4) gives button style 5, which
                    ' shows Retry and Cancel. Retry closes this thread handle and runs the whole
                    ' registration again recursively. Cancel closes the handle and stops waiting.
                    Select Case MsgBox(CStr(ReturnCode) & " - Timeout nella registrazione.", MsgBoxStyle.Critical + vbOKCancel + vbYesNo, LabelMsgboxApplicazione)

                        Case vbRetry

                            CloseHandle(hThread)

                            RetVal = True ' esce dal ciclo Loop

                            RegisterUnRegisterActiveXComponent(ActiveXFileName, ProcedureName)

                        Case Else 'vecchio MsgCase vbYes  'And vbNo / Cancel viene gestito qui

                            CloseHandle(hThread)

                            ' termina la registrazione

                            RetVal = True ' esce dal ciclo Loop

                    End Select

            End Select

        Loop

        Exit Sub


ErrorHandler:

        ShowError(Err, "RegisterUnRegisterActiveXComponent")

    End Sub


    ''' <summary>
    ''' Returns the upper-cased text after the last dot, or "" when the name is empty or has no dot.
    ''' Example: "lib.v2.ocx" finds the dot at 7 and returns "OCX". A name ending in a dot returns
    ''' "".
    ''' </summary>
    Public Function GetFileExtension(ByVal filename As String) As String

        On Error GoTo ErrorHandler

        If Len(filename) = 0 Then Return ""

        Dim Where As Integer

        Where = InStrRev(filename, ".", -1, CompareMethod.Text)

        If Where = 0 Then
            Return ""
        Else
            Return UCase(Mid(filename, Where + 1))
        End If

        Exit Function

ErrorHandler:

        ShowError(Err, "GetFileExtension")

    End Function


    ''' <summary>
    ''' Decides which files are COM-registered. Two named support libraries are excluded, two named
    ''' executables are included, and otherwise any .dll or .ocx file counts. Select Case follows
    ''' Option Compare Text, so the mixed-case name still matches the lower-cased input.
    ''' </summary>
    Public Function IsActiveXComponent(ByVal filename As String) As Boolean

        On Error GoTo ErrorHandler

        Dim ext As String

        Select Case filename.ToLower.Trim

            Case "unicows.dll", "zHexUniControls42.ocx"
                Return False

            Case "fwuo_updatecheck.exe", "fwuo_printviewer.exe"
                Return True

        End Select

        ext = GetFileExtension(filename).ToUpper

        Select Case ext

            Case "DLL", "OCX"

                Return True

        End Select

        Return False

        Exit Function

ErrorHandler:

        ShowError(Err, "IsActiveXComponent")

    End Function

    ''' <summary>
    ''' Imports a registry script by running regedit.exe from the Windows directory with /s, which
    ''' skips regedit's confirmation prompt. If the process cannot start, Retry calls this sub again
    ''' and Cancel records the file as not registered.
    ''' </summary>
    Public Sub RegisterVBL(ByRef FilePath As String)

        Dim si As STARTUPINFO
        Dim pi As PROCESS_INFORMATION

        On Error GoTo ErrorHandler

        Dim ReturnCode As Integer
        Dim retval As Integer
        Dim RetVal2 As Boolean
        Dim RetVal3 As MsgBoxResult

        retval = CreateProcess(WindowsDirectory() & "\REGEDIT.EXE", " /s " & gstrQUOTE & FilePath & gstrQUOTE, 0, 0, False, NORMAL_PRIORITY_CLASS, 0, 0, si, pi)

        If retval = 0 Then

            ' Same button style as elsewhere: 1 + 4 = 5, which shows Retry and Cancel.
            RetVal3 = MsgBox("Non è possibile creare il processo per la registrazione del VBL " & FilePath, MsgBoxStyle.Critical + vbOKCancel + vbYesNo, LabelMsgboxApplicazione)

            If RetVal3 = vbRetry Then

                RegisterVBL(FilePath)

            Else

                ErroriInstallazione = True

                MainForm.Txt_ErroriInst.Text = MainForm.Txt_ErroriInst.Text & "File " & FilePath & " non registrato." & vbCrLf

            End If

            Exit Sub

        End If

        RetVal2 = False

        Do Until RetVal2 = True

            ' Waits in 20-second slices. On a timeout, Retry closes the handles of the running
            ' regedit and starts a new run through recursion. Cancel closes them and carries on.
            Select Case WaitForSingleObject(pi.hProcess, 20000)

                Case WAIT_OBJECT_0

                    CloseHandle(pi.hThread)
                    CloseHandle(pi.hProcess)
                    RetVal2 = True

                Case Else

                    RetVal3 = MsgBox("Timeout nella registrazione.", MsgBoxStyle.Critical + vbOKCancel + vbYesNo, LabelMsgboxApplicazione)

                    If RetVal3 = vbRetry Then

                        CloseHandle(pi.hThread)
                        CloseHandle(pi.hProcess)
                        RetVal2 = True
                        RegisterVBL(FilePath)

                    Else

                        CloseHandle(pi.hThread)
                        CloseHandle(pi.hProcess)
                        RetVal2 = True

                    End If

            End Select

        Loop

        Exit Sub

ErrorHandler:

        ShowError(Err, "RegisterVBL")

    End Sub

    ''' <summary>
    ''' Writes registry keys under HKEY_CLASSES_ROOT from a text file whose lines look like "path =
    ''' value". Lines without an equals sign are skipped. Each line's value becomes the default
    ''' value of the key, and any missing parts of the key path are created on the way.
    ''' </summary>
    Public Sub RegisterVBLAdvanced(ByRef VBLFilePath As String)

        On Error GoTo ErrorHandler

        Dim VBLInf As New IO.FileInfo(VBLFilePath)
        If VBLInf Is Nothing Then
            MsgBox("File " & VBLFilePath & " non trovato o non trovato o non raggiungibile.", MsgBoxStyle.Critical, LabelMsgboxApplicazione)
            Exit Sub 'Registrazione tralasciata!
        End If

        Dim FHandle As New IO.StreamReader(VBLFilePath, System.Text.Encoding.Default)

        Dim NextLine, KeyPath, KeyValue As String
        Dim Where As Short
        Dim hKey, LngResult As Integer

        While FHandle.EndOfStream <> True

            NextLine = FHandle.ReadLine()

            Where = InStr(1, NextLine, "=", CompareMethod.Text)
            If Where > 0 Then

                ' Where - 2 drops the space before the equals sign and Where + 2 skips the one
                ' after it. Example: "HKEY_CLASSES_ROOT\Licenses\K1 = abc" gives KeyPath
                ' "HKEY_CLASSES_ROOT\Licenses\K1" and KeyValue "abc". Without those spaces, the
                ' last character of the path and the first character of the value are lost.
                KeyPath = Left(NextLine, Where - 2)
                KeyValue = Mid(NextLine, Where + 2)

                ' For every key other than the Licenses key and the root, the characters from
                ' position 28 on name a subkey to delete under Licenses. The 27-character prefix
                ' "HKEY_CLASSES_ROOT\Licenses\" is what gets skipped, so the example above deletes
                ' Licenses\K1 before rewriting it. RegDeleteKey's result is ignored.
                If KeyPath <> "HKEY_CLASSES_ROOT\Licenses" And KeyPath <> "HKEY_CLASSES_ROOT" Then

                    LngResult = CreateKeyPath("HKEY_CLASSES_ROOT", "HKEY_CLASSES_ROOT\Licenses")

                    RegDeleteKey(LngResult, Mid(KeyPath, 28))
                    RegCloseKey(LngResult)

                End If

                hKey = CreateKeyPath("HKEY_CLASSES_ROOT", KeyPath)

                SetKeyValue(hKey, "", KeyValue)
                RegCloseKey(hKey)

            End If

        End While

        FHandle.Close()

        Exit Sub

ErrorHandler:

        ShowError(Err, "RegisterVBLAdvanced")
        If FHandle IsNot Nothing Then FHandle.Close()


    End Sub

    ''' <summary>
    ''' GetSystemDirectory returns the number of characters it copied into the 255-space buffer, and
    ''' Left keeps only those. The function has no declared type, so it returns Object.
    ''' </summary>
    Public Function SystemDirectory()

        On Error GoTo ErrorHandler

        Dim dummy As String = Space(255)

        Dim Copied As Integer = GetSystemDirectory(dummy, 255)

        Dim Result As String = Trim(Left(dummy, Copied))

        Return Result

        Exit Function

ErrorHandler:

        ShowError(Err, "SystemDirectory")

    End Function

    Public Function WindowsDirectory()

        Return Environ("windir")

    End Function


    Public Function ComputerName() As String
        On Error GoTo ErrorHandler

        Dim Result As String = My.Computer.Name

        Return Result

        Exit Function

ErrorHandler:

        ShowError(Err, "ComputerName")

    End Function

    ''' <summary>
    ''' Builds the directory tree one segment at a time, creating what is missing, and returns the
    ''' last directory. Example: "C:\a\b" gives "C:", then "\a" making "C:\a", then "\b" making
    ''' "C:\a\b". The loop stops when that equals Path. On error it shows a message and returns
    ''' Nothing.
    ''' </summary>
    Public Function CreatePath(ByRef Path) As IO.DirectoryInfo

        On Error GoTo ErrorHandler

        Dim CurrPath As Object
        Dim PartPath As Object

        Dim NewDir As IO.DirectoryInfo

        Do

            ' CurrPath starts as Nothing, so Len gives 0 and the first PartPath is the whole path.
            ' After that, PartPath is the text that follows what has already been built.
            PartPath = Mid(Path, Len(CurrPath) + 1)
            CurrPath = CurrPath & GetFirstDir(PartPath)

            If Not IO.Directory.Exists(CurrPath) Then

                NewDir = IO.Directory.CreateDirectory(CurrPath)

            Else

                NewDir = New IO.DirectoryInfo(CurrPath)

            End If

        Loop Until CurrPath = Path

        Return NewDir

        Exit Function

ErrorHandler:

        CreatePath = Nothing

        ShowError(Err, "CreatePath")


    End Function

    ''' <summary>
    ''' Returns the first segment of Path. The UNC case keeps the server and share together as one
    ''' unit.
    ''' </summary>
    Public Function GetFirstDir(ByRef Path)

        On Error GoTo ErrorHandler

        If IsNothing(Path) Then Return Nothing

        Dim pInx As Short

        ' A UNC path keeps "\\server\share" as its first unit, which ends at the backslash
        ' after the share name or at the end. Example: "\\srv\sh\d" returns "\\srv\sh".
        If Left(Path, 2) = "\\" Then

            pInx = 3

            Do Until Mid(Path, pInx, 1) = "\"

                pInx = pInx + 1

            Loop

            pInx = pInx + 1

            Do Until Mid(Path, pInx, 1) = "\" Or Len(Path) + 1 <= pInx

                pInx = pInx + 1

            Loop

            Return Left(Path, pInx - 1)

        Else

            ' Starting at 2 keeps the first character, even a backslash, inside the segment. So
            ' "\a\b" gives "\a", "C:\x" gives "C:", and a path with no backslash is returned
            ' whole.
            pInx = 2

            Do Until Mid(Path, pInx, 1) = "\" Or Len(Path) + 1 <= pInx

                pInx = pInx + 1

            Loop

            Return Left(Path, pInx - 1)

        End If

        Exit Function

ErrorHandler:

        ShowError(Err, "GetFirstDir")

    End Function

    ''' <summary>
    ''' Builds a connection string for the named driver and opens a SqlConnection with it. An empty
    ''' database name, or the DB2 driver, returns Nothing before any connection is made.
    ''' </summary>
    Public Function OpenADOConnect(ByVal vDSN As String, ByVal vServer As String, ByVal vDatabase As String, ByVal vUID As String, ByVal vPWD As String) As SqlClient.SqlConnection

        Dim ConnectionString As String

        ' Under Resume Next, a failing step does not leave the function. The remaining statements
        ' still run, so the connection returned may not be open, and Workstation is set either
        ' way.
        On Error Resume Next


        OpenADOConnect = Nothing

        If vDatabase = "" Then

            Exit Function

        End If

        ' Only the listed driver names produce a connection string. For any other name,
        ' ConnectionString keeps its initial value when the connection object is built.
        Select Case vDSN

            Case "Microsoft SQL Server 7/2000"
                ConnectionString = "Provider=MSDATASHAPE;" & _
                          "Data Provider=SQLOLEDB;" & _
                          "server=" & vServer & ";" & _
                          "uid=" & vUID & ";" & _
                          "pwd=" & vPWD & ";" & _
                          "database=" & vDatabase

            Case "Microsoft SQL Server 6.x"

                ConnectionString = "DSN=GAMMAVB_ADO;" & _
                                   "SERVER=" & _
                                   vServer & ";" & _
                                   "DATABASE=" & _
                                   vDatabase & ";" & _
                                   "UID=" & _
                                   vUID & ";" & _
                                   "PWD=" & _
                                   vPWD & ";" & _
                                   "OLE DB Services=-1"

            Case "IBM DB2 ODBC DRIVER"

                Exit Function

            Case "ACUCOBOL DBMAKER 3.5"

                ConnectionString = "DSN=GAMMASV;DATABASE=" & vDatabase & ";" & "UID=SYSADM;" & "PWD="

            Case "SQL AnyWhere 6.x"

                ConnectionString = "DSN=GAMMASV_ANYW;DATABASE=" & vDatabase & ";" & "UID=SYSADM;" & "PWD="

            Case "Microsoft SQL Server 2005"
                ConnectionString = "Data Source=" & vServer & ";Initial Catalog=" & vDatabase & ";" & "User ID=" & vUID & ";" & "Password=" & vPWD & ";"

        End Select

CreateConnection:

        mADOConnection = Nothing
        mADOConnection = New SqlClient.SqlConnection(ConnectionString)

        mADOConnection.Open()

        ' Workstation records the server of the last attempted connection, whether or not Open
        ' succeeded.
        Workstation = vServer

        OpenADOConnect = mADOConnection

        Exit Function

ErrorHandler:

        ShowError(Err, "OpenADOConnect")


    End Function

    ''' <summary>
    ''' Reads the global Err rather than the Errore parameter; every caller here passes Err, so both
    ''' are the same object. Err.Clear resets it so that a later handler or an Err test does not see
    ''' a stale error.
    ''' </summary>
    Public Sub ShowError(ByRef Errore As ErrObject, ByRef Procedura As String)

        MsgBox("Errore: " & CStr(Err.Number) & " " & Err.Description & " in " & Procedura, MsgBoxStyle.Critical, "Errore interno")
        Err.Clear()

    End Sub


    Private Sub VerificaCredenziali()

        On Error GoTo no_scrrun_dll_installed

        strUtente = MDLFW_RUNAS.fUserNTDomain & "\" & MDLFW_RUNAS.CurrentUser

        UtenteIsAdmin = MDLFW_RUNAS.VerifyIsUserAnAdmin

        Exit Sub

no_scrrun_dll_installed:

        UtenteIsAdmin = True

        Err.Clear()

    End Sub

    ''' <summary>
    ''' Loads SetupPrs.dll from the application folder when it is present, creates
    ''' SetupPrs.ClsSetupPrs, casts it to ISetupPrs and calls Initialize. If the file is absent,
    ''' ClsCustom stays Nothing. A load, cast or Initialize failure is shown in a message box, and
    ''' setup continues.
    ''' </summary>
    Private Sub GetCustomDLL()

        Try

            If IO.File.Exists(ApplicationPath & "\SetupPrs.dll") Then

                Dim mAssembly As Reflection.Assembly = Reflection.Assembly.LoadFrom(ApplicationPath & "\SetupPrs.dll")

                ClsCustom = CType(mAssembly.CreateInstance("SetupPrs.ClsSetupPrs"), ISetupPrs)

                ClsCustom.Initialize()

            End If

        Catch ex As System.Exception
            MsgBox("Errore provando a instanziare SetupPrs.dll " & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Sets MainForm, parses the arguments, checks credentials, sets ApplicationPath and loads the
    ''' plug-in, then takes either the uninstall branch or the install branch. GetPaths and
    ''' VERSIONESETUP values are read in both branches.
    ''' </summary>
    Public Sub Main(ByRef frm As FRM_SETUP)

        Dim i As Short
        Dim strParameters As String

        strParameters = ""


        On Error GoTo ErrorHandler

        MainForm = frm

        ' Skips index 0, the executable, and joins the remaining arguments with a space after
        ' each. Example: arguments "-u" and "C:\App" give "-u C:\App ".
        For i = 1 To Environment.GetCommandLineArgs.Length - 1
            strParameters = strParameters & Environment.GetCommandLineArgs(i) & " "
        Next

        ' Padding with spaces on both sides lets " -a " match a flag at either end as a whole
        ' word, so an argument such as "-abc" does not count.
        Authomatic = InStr(" " & strParameters & " ", " -a ", CompareMethod.Text) > 0

        VerificaCredenziali()

        ' Setup lanciato dal setup di Jalvotro Enterprise o della base dati
        If InStr(" " & strParameters & " ", " -MSDE ", CompareMethod.Text) > 0 Then
            SetupAlreadyStarted = True
            InstallMode = FRM_SETUP.tsEnumInstallType.tsInstallServer
        Else
            SetupAlreadyStarted = False
        End If

        ApplicationPath = My.Application.Info.DirectoryPath

        ' Drops one trailing backslash so that later "\name" concatenations do not produce a
        ' double separator.
        If Right(My.Application.Info.DirectoryPath, 1) = "\" Then ApplicationPath = Left(My.Application.Info.DirectoryPath, Len(My.Application.Info.DirectoryPath) - 1) Else ApplicationPath = My.Application.Info.DirectoryPath

        Dim NextParameteri As Short
        ' Using the padded example " -u C:\App  ", InStr returns 1, the position of the space
        ' before -u. That equals the position of "-" in the unpadded strParameters.
        NextParameteri = InStr(" " & strParameters & " ", " -u ", CompareMethod.Text)

        GetCustomDLL()

        If NextParameteri > 0 Then 'Modalità uninstaller

            'Reperisco i percorsi di partenza dell'applicazione

            GetPaths(Windows.Forms.Application.StartupPath)  'Ok, la procedura è corretta

            ' Mid from position NextParameteri + 3 skips "-u ". With the example, Mid("-u C:\App
            ' ", 4) trimmed gives "C:\App". The uninstall string written by RegisterApplication
            ' passes the install folder in this same form.
            DestinationDirectory = Trim(Mid(strParameters, NextParameteri + 3))


            InstallMode = FRM_SETUP.tsEnumInstallType.tsInstallUninstall

            ' The panel is set before and after Show, and ActivatePanel runs once before and once
            ' after DoEvents. That way the panel is in place both before and after the form has
            ' handled its pending messages.
            MainForm.PannelloCorrente = FRM_SETUP.tsEnumPannelli.tsInstallaModuli

            MainForm.Show()

            Windows.Forms.Application.DoEvents()

            MainForm.PannelloCorrente = FRM_SETUP.tsEnumPannelli.tsInstallaModuli


            MainForm.ActivatePanel(FRM_SETUP.tsEnumPannelli.tsInstallaModuli)

            Windows.Forms.Application.DoEvents()

            MainForm.ActivatePanel(FRM_SETUP.tsEnumPannelli.tsInstallaModuli)

            If MsgBox("Rimuovere l'installazione?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, LabelMsgboxApplicazione) = MsgBoxResult.Yes Then

                ' Yes starts removal by calling the form's Next-button handler directly. No clears
                ' MainForm and ends the process at once.
                MainForm.Cmd_Avanti_Click(Nothing, New System.EventArgs())

            Else

                MainForm = Nothing

                End

            End If

        Else  'Setup in modalita 'install"

            On Error GoTo ErrorScrRun_Dll

            On Error GoTo ErrorHandler

            strCurrentInstLocation = ApplicationPath

            If Authomatic Then

                CrystalDirectoryServer = ReadIniValue(ApplicationPath & "\landatia.ini", "Directory", CKeyNameDirectoryCrystal, False)

                SourceDirectory = ReadIniValue(ApplicationPath & "\landatia.ini", "Directory", CKeyNameDirectorySource, False)

                ' Two levels above the running setup. Example: "D:\Inst\Framework\Exe" gives
                ' "D:\Inst".
                DestinationDirectory = New IO.DirectoryInfo(ApplicationPath & "\..\..").FullName

                On Error GoTo ErrorCopiaModuli

                If UtenteIsAdmin Then

                    ' Only when the user is an administrator and Moduli.csv exists in the source,
                    ' every Moduli*.csv file there is copied into the destination, overwriting
                    ' existing copies.
                    If File.Exists(SourceDirectory & "\Framework\Exe\" & "Moduli.csv") Then

                        Dim files As Object = Directory.EnumerateFiles(SourceDirectory & "\Framework\Exe\", "Moduli*.csv")

                        For Each fileName As String In files
                            File.Copy(SourceDirectory & "\Framework\Exe\" & IO.Path.GetFileName(fileName), DestinationDirectory & "\" & IO.Path.GetFileName(fileName), True)
                        Next

                    End If

                End If

            Else

                'Ambito manuale!
                CrystalDirectoryServer = strCurrentInstLocation & "\Windows\Crystal"
                SourceDirectory = strCurrentInstLocation & "\Solradex Software\" & LabelApplicazione
            End If

            ' Looks for the version file beside the source's FRAMEWORK\EXE folder in automatic
            ' mode, and beside the running setup otherwise. IIf evaluates both strings, which is
            ' harmless here.
            GetPaths(IIf(Authomatic, SourceDirectory & "\FRAMEWORK\EXE", Windows.Forms.Application.StartupPath))

            If Authomatic Then
                MainForm.Show()
                Windows.Forms.Application.DoEvents()
                On Error GoTo ErrorHandler

            End If

            On Error GoTo ErrorHandler

            Exit Sub

ErrorHandler:

            ShowError(Err, "Sub Main")

            End

ErrorZip:

            ShowError(Err, "in Sub Main" & vbCrLf & "Componenti per zip unzip dll mancanti." & vbCrLf & "Consultare il documento 'Installazione componenti zip.doc' presente sul CD")

            End

ErrorScrRun_Dll:

            MsgBox("Errore nell'istanza di scrrun.dll in Sub Main", MsgBoxStyle.Critical, LabelApplicazione)

            Exit Sub

ErrorCopiaModuli:

            ' Resume Next continues with the statement after the failed copy, so one failing file
            ' does not stop the remaining copies or the rest of Main.
            MsgBox("Impossibile copiare file Moduli.csv in Sub Main:" & vbCrLf & "Origine: " & SourceDirectory & "\Framework\Exe\Moduli.csv" & vbCrLf & "Destinazione: " & DestinationDirectory & "\Moduli.csv" & vbCrLf & Err.Description, MsgBoxStyle.Critical, LabelApplicazione)

            Resume Next

        End If

    End Sub


    ''' <summary>
    ''' When pathSource contains VERSIONESETUP, reads its Setup section into the version globals.
    ''' Appending "" turns a Nothing from ReadIniValue into an empty string before Trim. If the file
    ''' is missing, the earlier values, including UPGRADE = True, stay as they are.
    ''' </summary>
    Private Sub GetPaths(ByVal pathSource As String)

        VERSIONESETUPEXIST = IO.File.Exists(pathSource & "\VERSIONESETUP")

        If VERSIONESETUPEXIST Then
            UPGRADE = (ReadIniValue(pathSource & "\VERSIONESETUP", "Setup", "TipoPacchetto", True) & "").Trim = "UPGRADE"
            MIN_REQ = (ReadIniValue(pathSource & "\VERSIONESETUP", "Setup", "VersioneRequired", True) & "").Trim
            VERSIONE_SETUP = (ReadIniValue(pathSource & "\VERSIONESETUP", "Setup", "VersioneSetup", True) & "").Trim
            BUILD_SETUP = (ReadIniValue(pathSource & "\VERSIONESETUP", "Setup", "BuildSetup", True) & "").Trim
            BUILD_REQUIRED = (ReadIniValue(pathSource & "\VERSIONESETUP", "Setup", "BuildRequired", True) & "").Trim
            DATA_GENERAZIONE = (ReadIniValue(pathSource & "\VERSIONESETUP", "Setup", "DataGenerazione", True) & "").Trim
        End If
    End Sub


    ''' <summary>
    ''' MSDE (SQL Server 2000 Desktop Engine) installs only on Windows NT 5.x (2000, XP, 2003).
    ''' </summary>
    Public Function MSDEisSupported() As Boolean
        ' Example: a version 5.1 system gives True; 6.0 or later gives False.
        Return Environment.OSVersion.Platform = PlatformID.Win32NT AndAlso Environment.OSVersion.Version.Major <= 5
    End Function

    ''' <summary>
    ''' Writes the product's entry under the Windows Uninstall key in HKEY_LOCAL_MACHINE. The
    ''' UninstallString value runs the setup executable with -u and DestinationDirectory, which
    ''' Main's uninstall branch reads back.
    ''' </summary>
    Public Sub RegisterApplication()

        On Error GoTo ErrorHandler

        Dim ritorno As Boolean


        ritorno = WriteToRegistry(RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\SolraDex " & LabelApplicazione, "DisplayName", "SolraDex " & LabelApplicazione)
        ritorno = WriteToRegistry(RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\SolraDex " & LabelApplicazione, "DisplayIcon", DestinationDirectory & "\Framework\exe\Startup.exe, -1")
        ritorno = WriteToRegistry(RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\SolraDex " & LabelApplicazione, "UninstallString", DestinationDirectory & "\Framework\exe\" & LabelApplicazione & " Setup.exe -u " & DestinationDirectory)
        ritorno = WriteToRegistry(RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\SolraDex " & LabelApplicazione, "DisplayVersion", VERSIONE_SETUP)
        ritorno = WriteToRegistry(RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\SolraDex " & LabelApplicazione, "InstallDate", CStr(Today))
        ritorno = WriteToRegistry(RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\SolraDex " & LabelApplicazione, "InstallLocation", DestinationDirectory)
        ' Takes fixed positions of VERSIONE_SETUP. Example: "12.34.5" gives major "12" and minor
        ' "34". A string shorter than 5 characters makes Substring throw, ShowError reports it,
        ' and the values already written stay in place.
        ritorno = WriteToRegistry(RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\SolraDex " & LabelApplicazione, "VersionMajor", VERSIONE_SETUP.Substring(0, 2))
        ritorno = WriteToRegistry(RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\SolraDex " & LabelApplicazione, "VersionMinor", VERSIONE_SETUP.Substring(3, 2))
        ritorno = WriteToRegistry(RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\SolraDex " & LabelApplicazione, "Publisher", "SolraDex Spa")

        Exit Sub

ErrorHandler:

        ShowError(Err, "RegisterApplication")

    End Sub

    ''' <summary>
    ''' CreateKeyPath opens the Uninstall key, creating it if needed, and the product's subkey is
    ''' then deleted from it. RegDeleteKey's result is stored but not checked.
    ''' </summary>
    Public Sub UnregisterApplication()

        On Error GoTo ErrorHandler

        Dim lngResult As Integer

        'Queste chiavi devono essere cancellate simpre durante il setup

        lngResult = CreateKeyPath("HKEY_LOCAL_MACHINE", "HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion\Uninstall")
        lngResult = RegDeleteKey(lngResult, "SolraDex " & LabelApplicazione)

        Exit Sub

ErrorHandler:

        ShowError(Err, "UnregisterApplication")

    End Sub

    ''' <summary>
    ''' Recursively copies the subkey tree under SourceRegistryPath in HKEY_CLASSES_ROOT to
    ''' DestinationRegistryPath in HKEY_LOCAL_MACHINE, carrying only each key's default string
    ''' value. Enumeration ends when RegEnumKey returns nonzero, for example when no more subkeys
    ''' are left. CreateKeyPath creates the source path if it is missing.
    ''' </summary>
    Public Sub CopyRegistryKey(ByRef SourceRegistryPath As String, ByRef DestinationRegistryPath As String)
        Dim Indice As Short
        Dim ArrayKey As String = Space(255)
        Dim Constant_Val As String
        Dim hKeySource, hKeyDest As Integer, hKey1 As Integer

        Indice = 0
        ' ROOT Category
        hKeySource = CreateKeyPath("HKEY_CLASSES_ROOT", SourceRegistryPath)

        Do Until RegEnumKey(hKeySource, Indice, ArrayKey, 255) <> 0

            ' Trova altra chiave ad un livello più basso
            ArrayKey = Left(ArrayKey, InStr(ArrayKey, Chr(0)) - 1)

            If RegOpenKey(hKeySource, ArrayKey, hKey1) = 0 Then

                Constant_Val = Space(255)
                ' The default value is read into a 255-character buffer and cut at the first NUL,
                ' so values up to that length are copied.
                RegQueryValueEx(hKey1, "", 0, REG_SZ, Constant_Val, 255)

                If InStr(Constant_Val, Chr(0)) <> 0 Then Constant_Val = Left(Constant_Val, InStr(Constant_Val, Chr(0)) - 1)

                hKeyDest = CreateKeyPath("HKEY_LOCAL_MACHINE", DestinationRegistryPath & "\" & ArrayKey)
                SetKeyValue(hKeyDest, "", Constant_Val)
                RegCloseKey(hKeyDest)
                RegCloseKey(hKey1)
                ' The recursion passes the full child paths, so every level is opened again from
                ' the root through CreateKeyPath.
                CopyRegistryKey(SourceRegistryPath & "\" & ArrayKey, DestinationRegistryPath & "\" & ArrayKey)

            End If

            Indice = Indice + 1

            ArrayKey = Space(255)

        Loop
        RegCloseKey(hKeySource)

    End Sub

    ''' <summary>
    ''' Walks KeyPath one segment at a time from the given root, opening each key or creating it
    ''' when it is missing, and returns the handle of the deepest key. The caller must close that
    ''' handle. An unknown root returns 0. Example: "HKEY_CLASSES_ROOT\Licenses\K1" skips the root
    ''' segment, then opens or creates Licenses and then K1.
    ''' </summary>
    Private Function CreateKeyPath(ByRef FirstLevelKey As String, ByRef KeyPath As String) As Integer

        Dim CurrKey As String
        Dim CurrKeyHandle As Integer
        Dim NewKeyHandle As Integer
        Dim PrevKeyHandle As Integer
        Dim Inx As Short

        Inx = 1

        On Error GoTo ErrorHandler

        '---- compongo la chiave
        Select Case FirstLevelKey
            Case "HKEY_LOCAL_MACHINE"
                CurrKeyHandle = HKEY_LOCAL_MACHINE

            Case "HKEY_CLASSES_ROOT"
                CurrKeyHandle = HKEY_CLASSES_ROOT

            Case Else
                Exit Function
        End Select
        CurrKey = GetFirstKey(Mid(KeyPath, Inx))
        Do
            ' Moves Inx past the segment and its backslash. In the example, 1 + 17 + 1 = 19 is the
            ' start of "Licenses".
            Inx = Inx + Len(CurrKey) + 1
            If CurrKey <> FirstLevelKey Then
                '  ----- apro le chiavi
                PrevKeyHandle = CurrKeyHandle
                ' A missing key is created. Any other error shows a message and leaves the loop,
                ' and the handle reached so far is returned.
                Select Case RegOpenKey(CurrKeyHandle, CurrKey, NewKeyHandle)
                    Case ERROR_FILE_NOT_FOUND
                        CurrKeyHandle = CreateKey(CurrKeyHandle, CurrKey)
                    Case 0
                        CurrKeyHandle = NewKeyHandle
                    Case Else
                        MsgBox("Si è verificato un errore nell'apertura delle chiave del registro", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
                        Exit Do
                End Select
                ' Closes the parent once a child handle has replaced it, but never a predefined
                ' root, so only the returned handle is left open.
                If PrevKeyHandle <> CurrKeyHandle And PrevKeyHandle <> HKEY_LOCAL_MACHINE And PrevKeyHandle <> HKEY_CLASSES_ROOT Then RegCloseKey(PrevKeyHandle)
            End If
            CurrKey = GetFirstKey(Mid(KeyPath, Inx))
        Loop Until CurrKey = ""
        Return CurrKeyHandle

        Exit Function

ErrorHandler:

        ShowError(Err, "CreatePath")

    End Function

    ''' <summary>
    ''' Returns the first backslash-separated segment after dropping one leading backslash. Example:
    ''' "Licenses\K1" gives "Licenses", and an empty string gives "", which ends CreateKeyPath's
    ''' loop.
    ''' </summary>
    Public Function GetFirstKey(ByRef KeyPath) As String

        On Error GoTo ErrorHandler

        If IsNothing(KeyPath) Then Return vbNullString

        Dim pInx As Short

        If Left(KeyPath, 1) = "\" Then KeyPath = Mid(KeyPath, 2, Len(KeyPath) - 1)

        If Left(KeyPath, 2) = "\\" Then

            pInx = 3
            Do Until Mid(KeyPath, pInx, 1) = "\"
                pInx = pInx + 1
            Loop
            pInx = pInx + 1
            Do Until Mid(KeyPath, pInx, 1) = "\"
                pInx = pInx + 1
            Loop
            Return Left(KeyPath, pInx - 1)
        Else
            pInx = 2
            Do Until Mid(KeyPath, pInx, 1) = "\" Or Len(KeyPath) + 1 <= pInx
                pInx = pInx + 1
            Loop
            Return Left(KeyPath, pInx - 1)
        End If

        Exit Function

ErrorHandler:

        ShowError(Err, "GetFirstKey")

    End Function

    ''' <summary>
    ''' RegCreateKey opens the subkey or creates it. If the call fails, hKey stays 0, and that 0 is
    ''' returned.
    ''' </summary>
    Private Function CreateKey(ByRef ExistingKeyHandle As Integer, ByRef SubKey As String) As Integer

        Dim hKey As Integer

        On Error GoTo ErrorHandler

        Dim RetCode As Integer

        RetCode = RegCreateKey(ExistingKeyHandle, SubKey, hKey)

        Return hKey

        Exit Function

ErrorHandler:

        ShowError(Err, "CreateKey")

    End Function

    Private Sub SetKeyValue(ByRef OpenKey As Integer, ByRef Name As String, ByRef Value As String)

        On Error GoTo ErrorHandler

        Dim RetCode As Integer

        ' For ANSI REG_SZ, Len(Value) is the byte count without the terminating NUL, so one is
        ' added for it.
        RetCode = RegSetValueEx(OpenKey, Name, 0, REG_SZ, Value, Len(Value) + 1)

        Exit Sub

ErrorHandler:

        ShowError(Err, "SetKeyValue")

    End Sub

    ''' <summary>
    ''' Creates two shortcuts named strLinkName.lnk, one on the all-users desktop and one in the
    ''' all-users Programs menu, both pointing at strLinkPath. GetSpecialFolder supplies the
    ''' folders, and a separator is added here before the file name.
    ''' </summary>
    Public Sub CreateShellLink(ByVal strLinkPath As String, ByVal strGroupName As String, ByVal strLinkArguments As String, ByVal strLinkName As String, ByVal fPrivate As Boolean, ByRef sParent As String, Optional ByVal fLog As Boolean = True)

        '------------------------------------------------------------------------------
        'funzioni che creano un collegamento al Desktop e nel menu principale di Windows
        'filename         = percorso del file eseguibile
        'groupname        = gruppo di programmi
        'Arguments        = parametri del file eseguibile
        'IconLocation     = percorso dell'icona da associare al collegamento
        'Index            = indice dell'icona da associare al collegamento
        '------------------------------------------------------------------------------

        Dim objShLink As cShellLink
        Dim strAllUserStartupItems As String
        Dim strAllUserDesktopItems As String

        objShLink = New cShellLink

        'creo il collegamento nel desktop
        strAllUserDesktopItems = GetSpecialFolder(SHFolder.fldrCommonDeskTopDir) & "\" & strLinkName & ".lnk"

        objShLink.CreateLink("", strAllUserDesktopItems, strLinkPath, "", "", 0, 0, cShellLink.SHOW.Normal)

        'creo il collegamento nel menu principale
        strAllUserStartupItems = GetSpecialFolder(SHFolder.fldrCommonPrograms) & "\" & strLinkName & ".lnk"

        objShLink.CreateLink("", strAllUserStartupItems, strLinkPath, "", "", 0, 0, cShellLink.SHOW.Normal)

    End Sub

    ''' <summary>
    ''' Declared ByRef in SHGetSpecialFolderLocation, so the API writes the returned item-list
    ''' pointer into its first four bytes. That makes mkid.cb the pointer GetSpecialFolder passes
    ''' on.
    ''' </summary>
    Private Structure ITEMIDLIST
        Dim mkid As SHITEMID
    End Structure
    Private Structure SHITEMID
        Dim cb As Integer
        Dim abID As Byte
    End Structure
    ''' <summary>
    ''' Filled by CreateProcess. Callers must close both hProcess and hThread.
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
    ''' Field order and sizes follow the Win32 STARTUPINFO layout, because the structure is passed
    ''' by reference to CreateProcess. Only cb is set in this module.
    ''' </summary>
    Public Structure STARTUPINFO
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
    ''' <summary>
    ''' These are shell CSIDL folder identifiers passed to SHGetSpecialFolderLocation. The Common
    ''' values are the all-users folders.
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
    ''' Resolves a shell folder to a path: first an item list, then SHGetPathFromIDList into a
    ''' 255-character buffer. The loop keeps the characters before the first NUL, within the first
    ''' 255 characters. When either API call fails, the function returns Nothing.
    ''' </summary>
    Public Function GetSpecialFolder(ByVal CSIDL As SHFolder) As String

        Dim r As Integer
        Dim IDL As ITEMIDLIST
        Dim path As String
        Dim cp As Short
        Dim ch As String

        On Error GoTo ErrorHandler

        r = SHGetSpecialFolderLocation(0, CSIDL, IDL)

        If r = 0 Then

            ' Create a buffer
            path = Space(255)

            ' Get the path from the ID list, and return the folder.
            r = SHGetPathFromIDList(IDL.mkid.cb, path)
            If r Then

                ' Remove the unnecessary chr$(0)'s
                GetSpecialFolder = Left(path, Len(path))

                GetSpecialFolder = GetSpecialFolder & IIf(Right(GetSpecialFolder, 1) = "\", "", "\")

                path = ""
                For cp = 1 To 255
                    ch = Mid(GetSpecialFolder, cp, 1)
                    If ch <> Chr(0) Then
                        path = path & ch
                    Else
                        Exit For
                    End If
                Next

                GetSpecialFolder = path

            End If

        End If

        Exit Function

ErrorHandler:

        ShowError(Err, "GetSpecialFolder")

    End Function

    ''' <summary>
    ''' Trims the input, then removes one pair of enclosing double quotes. Example: a quoted C:\x
    ''' gives C:\x. A lone quote character matches both checks, Mid gets a length of -1 and throws,
    ''' and the handler returns Nothing.
    ''' </summary>
    Function strUnQuoteString(ByVal strQuotedString As String)

        On Error GoTo ErrorHandler

        'Toglie eventuali conteggi tra parentesi
        strQuotedString = Trim(strQuotedString)
        If Mid(strQuotedString, 1, 1) = gstrQUOTE Then
            If Right(strQuotedString, 1) = gstrQUOTE Then
                strQuotedString = Mid(strQuotedString, 2, Len(strQuotedString) - 2)
            End If
        End If

        Return strQuotedString

        Exit Function

ErrorHandler:

        strUnQuoteString = Nothing
        ShowError(Err, "strUnQuoteString")

    End Function

    ''' <summary>
    ''' Counts the files in a folder, plus all subfolders when Recursive is set. Under Resume Next,
    ''' a folder whose listing fails adds nothing instead of stopping the count. The Short result
    ''' holds at most 32767.
    ''' </summary>
    Public Function GetDirectoryFileCount(ByRef TargetDirPath As String, ByRef Recursive As Boolean) As Short

        Dim Tcount As Short
        Dim TargetDir As IO.DirectoryInfo
        Dim newDir As IO.DirectoryInfo

        On Error Resume Next

        GetDirectoryFileCount = 0

        TargetDir = New IO.DirectoryInfo(TargetDirPath)

        If TargetDir Is Nothing Then Exit Function

        Tcount = TargetDir.GetFiles.Length

        If Recursive Then

            For Each newDir In TargetDir.GetDirectories

                Tcount += GetDirectoryFileCount(newDir.FullName, True)

            Next

        End If

        GetDirectoryFileCount = Tcount

    End Function

    ''' <summary>
    ''' Returns ValIfNull for Nothing, DBNull or text that is empty after trimming; otherwise
    ''' returns Valore unchanged. Example: "  " gives ValIfNull. On a conversion error, it shows a
    ''' message and returns Nothing.
    ''' </summary>
    Function NVL(ByVal Valore, ByVal ValIfNull)

        On Error GoTo ErrorHandler

        If IsNothing(Valore) Or IsDBNull(Valore) Then

            Return ValIfNull

        End If

        If Trim(Valore) = "" Then

            Return ValIfNull

        Else

            Return Valore

        End If

        Exit Function

ErrorHandler:
        MsgBox("NVL", MsgBoxStyle.Critical, LabelMsgboxApplicazione)

        Err.Clear()

    End Function

    ''' <summary>
    ''' Proposes a folder two levels above PercorsoDiProposta in the selection dialog. Example:
    ''' "D:\Rel\Framework\Exe\" becomes "D:\Rel". The choice is stored in SourceDirectory. Returns
    ''' True only when that choice is non-empty and exists. A path with fewer than two backslashes
    ''' makes Left throw, and the error goes to the caller.
    ''' </summary>
    Private Function ApriSelezioneSorgente(ByVal PercorsoDiProposta As String) As Boolean


        'La funzione apre una finestra di dialogo (form) che contiene
        'la reference alle release esistenti nella rete del Cliente
        'e l'inserimento diretto del percorso della Release voluta

        Dim strCorrectDirectory As String

        If Right(PercorsoDiProposta, 1) = "\" Then strCorrectDirectory = Left(PercorsoDiProposta, Len(PercorsoDiProposta) - 1) Else strCorrectDirectory = PercorsoDiProposta

        Dim i As Short

        'Definisco il percorso predefinito di proposta
        'della visualizzazione nella finestra di dialogo
        'l'ultima release del componente "Framework"
        i = InStrRev(strCorrectDirectory, "\")
        strCorrectDirectory = Left(strCorrectDirectory, i - 1)

        'Controllo che siano i componenti lato server o client
        i = InStrRev(strCorrectDirectory, "\")
        strCorrectDirectory = Left(strCorrectDirectory, i - 1)

        'Istanzio il Form che contiene la reference
        'alle Release già esistenti nella rete del Client
        Dim newWin As New FRM_DIRSERVER

        'Settaggio sul form aperto del percorso di Proposta

        newWin.SelDirectory = strCorrectDirectory

        'Mostro a video il Form

        newWin.ShowDialog()

        SourceDirectory = newWin.SelDirectory

        newWin = Nothing


        If SourceDirectory = "" Then

            'se l'utente ha chiuso senza effettuare delle modifiche
            'oppure ha forzato la chiusura,  lo informo che non
            'verra installato correttamente l'aggiornamente

            Return False

        Else

            'Controllo che sia presente il Percorso
            'inserito nella textBox e che non ci siano caratteri
            'invalidi all'interno della string
            If IO.Directory.Exists(SourceDirectory) = False Then

                Return False

            Else

                Return True

            End If

        End If

    End Function


    ''' <summary>
    ''' Returns early when the Windows folder is missing or VBZip_Control.ocx is already in
    ''' System32. Otherwise it makes sure a source folder exists, asking for one if needed, then
    ''' copies four runtime files into System32 and registers the control through its
    ''' DllRegisterServer export.
    ''' </summary>
    Private Sub InstallZipOCX()


        'Procedura che istanzia la classe CRun per installare la DLL della VBZip senza dover settare le credenziali

        On Error GoTo ErrorHandler


        Dim Source As String
        Dim Dest As String

        If Not IO.Directory.Exists(WindowsDirectory()) Then

            MsgBox("Cartella di Windows '" & WindowsDirectory() & "' non riconosciuta.", MsgBoxStyle.Critical, LabelMsgboxApplicazione)
            Exit Sub

        End If

        If IO.File.Exists(WindowsDirectory() & "\System32\VBZip_Control.ocx") Then
            Exit Sub
        End If

        If SourceDirectory = "" Or IO.Directory.Exists(SourceDirectory) = False Then

            If ApriSelezioneSorgente(My.Application.Info.DirectoryPath) = False Then


                MsgBox("Percorso non trovato o inesistente. Impossibile proseguire", MsgBoxStyle.Critical, LabelApplicazione)

                Exit Sub

            End If

        End If

        Source = SourceDirectory & "\Risorse\Runtime\Zipdll.dll"
        Dest = WindowsDirectory() & "\System32\Zipdll.dll"

        ' File.Copy is called without overwrite, so a target that already exists throws. The
        ' handler then reports the source and destination of that file, and the remaining copies
        ' are skipped.
        IO.File.Copy(Source, Dest)

        Dest = WindowsDirectory() & "\System32\Unzdll.dll"
        Source = SourceDirectory & "\Risorse\Runtime\Unzdll.dll"
        IO.File.Copy(Source, Dest)

        Dest = WindowsDirectory() & "\System32\Zipit.dll"
        Source = SourceDirectory & "\Risorse\Runtime\Zipit.dll"
        IO.File.Copy(Source, Dest)

        Dest = WindowsDirectory() & "\System32\VBZip_Control.ocx"
        Source = SourceDirectory & "\Risorse\Runtime\VBZip_Control.ocx"
        IO.File.Copy(Source, Dest)

        RegisterActiveXComponent(WindowsDirectory() & "\System32\VBZip_Control.ocx", False)

        Exit Sub

ErrorHandler:

        MsgBox("Errore: " & Err.Number & " - " & Err.Description & vbCrLf & " FileOrigine: " & Source & vbCrLf & " FileDest: " & Dest & vbCrLf & " in InstallZipOCX", MsgBoxStyle.Critical, "Componenti non installati")
        Err.Clear()
    End Sub


    ''' <summary>
    ''' The RunOnce key of HKEY_CURRENT_USER runs its command at this user's next logon. The -MSDE
    ''' flag then makes Main start in server install mode with SetupAlreadyStarted set.
    ''' </summary>
    Private Sub RiavviaInstaller()

        'Effettua le scritture nella base di registro necessarie
        'per fare ripartire il setup subito dopo il riavvio
        'post Installazione DB2

        Dim ritorno As Integer
        Dim hKey As Integer

        On Error GoTo ErrorHandler

        '------------------------------------------------
        'ABILITAZIONE NEL REGISTRO PER IL NOSTRO SETUP
        'UNA VOLTA AVVENUTO IL RIAVVIO DEL SISTEMA
        '-------------------------------------------------

        ritorno = RegCreateKey(HKEY_CURRENT_USER, "Software\Microsoft\Windows\CurrentVersion\Runonce", hKey)
        ' The value name must equal the one AnnullaRiavviaInstaller deletes. The byte count is the
        ' ANSI length of the command and its terminator.
        ritorno = RegSetValueEx(hKey, "Jalvotro Sprint Setup", 0, REG_SZ, My.Application.Info.DirectoryPath & "\Jalvotro Sprint Setup.exe -MSDE ", Len(My.Application.Info.DirectoryPath & "\Jalvotro Sprint Setup.exe -MSDE ") + 1)

        ritorno = RegCloseKey(hKey)

        Exit Sub

ErrorHandler:

        ShowError(Err, "RiavviaInstaller")

    End Sub

    ''' <summary>
    ''' Deletes the same RunOnce value so the setup does not restart at the next logon. Return codes
    ''' are stored but not checked.
    ''' </summary>
    Private Sub AnnullaRiavviaInstaller()

        'Annulla le scritture effettuate nella base dati 'per fare
        'ripartire il setup subito dopo il riavvio post Installazione DB2 e dopo la fine dell'installazione
        'di Jalvotro Enterprise Client e/o Installation Tool

        On Error GoTo ErrorHandler

        Dim ritorno As Integer
        Dim hKey As Integer

        '-----------------------------------------------------------
        'DISABILITAZIONE NEL REGISTRO PER IL NOSTRO SETUP
        'UNA VOLTA AVVENUTO IL RIAVVIO DEL SISTEMA
        '-------------------------------------------------------------

        ritorno = RegOpenKey(HKEY_CURRENT_USER, "Software\Microsoft\Windows\CurrentVersion\Runonce", hKey)
        ritorno = RegDeleteValue(hKey, "Jalvotro Sprint Setup")
        ritorno = RegCloseKey(hKey)

        Exit Sub

ErrorHandler:
        ShowError(Err, "AnnullaRiavviaInstaller")

    End Sub

    ''' <summary>
    ''' Starts the command with Shell, opens the resulting process id with a right that allows
    ''' waiting, and polls until the process ends. The last wait code is returned: 0 when it
    ''' finished, or WAIT_FAILED when the handle could not be waited on, for example when
    ''' OpenProcess returned 0.
    ''' </summary>
    Function ShelledAPP(ByVal ComandoShell As String) As Integer


        On Error GoTo ErrorHandler

        Dim ShellId As Integer
        Dim ProcessId As Integer
        Dim RetVal As Integer

        'Setto il comando Shell in ShellID DELL'APPLICAZIONE
        'esterna che voglio mandare in background
        ShellId = Shell(ComandoShell, AppWinStyle.NormalFocus, False)

        ProcessId = OpenProcess(STANDARD_RIGHTS_ALL, 0, ShellId)

        ' SEQUENZA VITALE

        Do

            ' Waiting 10 ms at a time and calling DoEvents after each timeout keeps the form
            ' responsive while the child process runs. WAIT_ABANDONED simply loops again.
            RetVal = WaitForSingleObject(ProcessId, 10)

            Select Case RetVal

                Case WAIT_ABANDONED

                Case WAIT_OBJECT_0

                Case WAIT_TIMEOUT

                    System.Windows.Forms.Application.DoEvents()

                Case WAIT_FAILED

                    Exit Do


            End Select

            If RetVal = WAIT_OBJECT_0 Then Exit Do

        Loop

        CloseHandle(ProcessId)

        System.Windows.Forms.Application.DoEvents()

        Return RetVal

        Exit Function

ErrorHandler:

        ShowError(Err, "ShelledAPP")

    End Function


    'Installazione SQL 2005 Express

    Public Sub InstallaSql2005(ByRef NomeIstanza As String, ByRef PasswordSa As String, ByRef SqlPath As String, ByRef blankPassword As Boolean)
        ' Because the parameters are ByRef, the caller also sees the replaced password and the
        ' default instance name.
        If blankPassword = True Then
            PasswordSa = "passwordTemporanea"
        End If
        On Error GoTo ErrorHandler
        Dim SqlSetupApp As String
        Dim SetupPath As String = strCurrentInstLocation & "\SQL2005\"
        If NomeIstanza = "" Then NomeIstanza = "MSSQLSERVER" 'Default

        If Not System.IO.Directory.Exists(SetupPath) Then
            ' When the default SQL2005 folder beside the setup is absent, the user picks the
            ' folder holding setup.exe.
            SetupPath = MainForm.BrowseFolder(MainForm.Handle.ToInt32, "Percorso SQL 2005 ..\SQL2005\Setup\") & "\"
            If SetupPath = "" Then Exit Sub
        End If

        ' Builds an unattended command for SQL Server 2005 setup with a basic progress UI. It
        ' installs every feature, runs the services as the local system account, uses mixed-mode
        ' authentication with the given sa password, and sets the install folder to SqlPath.
        SqlSetupApp = SetupPath & "setup.exe  " & _
          "/qb " & _
          "INSTANCENAME=" & """" & NomeIstanza & """  " & _
          "DISABLENETWORKPROTOCOLS=0   " & _
          "ADDLOCAL=All " & _
          "INSTALLSQLDIR=" & """" & SqlPath & """ " & _
          "SQLACCOUNT=" & """" & "NT AUTHORITY\SYSTEM" & """" & " " & _
          "AGTACCOUNT=" & """" & "NT AUTHORITY\SYSTEM" & """" & " " & _
          "SQLBROWSERACCOUNT=" & """" & "NT AUTHORITY\SYSTEM" & """" & " " & _
          "SQLBROWSERAUTOSTART=1 " & _
          "SECURITYMODE=SQL " & _
          "SAPWD=" & """" & PasswordSa & """"

        Dim retVal As Integer = ShelledAPP(SqlSetupApp)
        ' Any ShelledAPP result other than a failed, abandoned or timed-out wait counts as
        ' finished, and the sub returns quietly. Otherwise the user is told the server install
        ' cannot continue.
        If retVal <> WAIT_FAILED AndAlso retVal <> WAIT_ABANDONED AndAlso retVal <> WAIT_TIMEOUT Then Exit Sub

        MsgBox("Installazione Sql 2005 Express non terminata." & vbCrLf & "Jalvotro Sprint non può procedere all'installazione 'Server' senza un motore SQL installato", vbExclamation, LabelMsgboxApplicazione)

        Exit Sub

ErrorHandler:

    End Sub

    ''' <summary>
    ''' Installs a chosen SQL Server version from setupPath, asking for the folder when it does not
    ''' exist. Instance name, password and setup path are ByRef, so defaults and the browsed folder
    ''' flow back to the caller. For any version other than the ones listed, SqlSetupApp is built by
    ''' neither Select Case branch.
    ''' </summary>
    Public Sub InstallaSql(ByRef NomeIstanza As String, ByRef PasswordSa As String, ByRef SqlPath As String, ByRef blankPassword As Boolean, ByRef setupPath As String, Optional ByRef Version As FRM_SETUP.sqlVersion = FRM_SETUP.sqlVersion.sql2005)
        Dim SqlSetupApp As String

        On Error GoTo ErrorHandler

        If blankPassword = True Then
            PasswordSa = "passwordTemporanea"
        End If

        If NomeIstanza = "" Then NomeIstanza = "MSSQLSERVER" 'Default

        If System.IO.Directory.Exists(setupPath) = False Then
            Select Case Version
                Case FRM_SETUP.sqlVersion.sql2008
                    setupPath = MainForm.BrowseFolder(MainForm.Handle.ToInt32, "Percorso SQL 2008 ..\sql2008\Setup\") & "\"
                Case FRM_SETUP.sqlVersion.sql2008R2
                    setupPath = MainForm.BrowseFolder(MainForm.Handle.ToInt32, "Percorso SQL 2008R2 ..\sql2008r2\Setup\") & "\"
                Case FRM_SETUP.sqlVersion.sql2012
                    setupPath = MainForm.BrowseFolder(MainForm.Handle.ToInt32, "Percorso SQL 2012 ..\sql2012\Setup\") & "\"
                Case FRM_SETUP.sqlVersion.sql2014
                    setupPath = MainForm.BrowseFolder(MainForm.Handle.ToInt32, "Percorso SQL 2014 ..\sql2014\Setup\") & "\"
            End Select


            If setupPath = "" Then Exit Sub
        End If
        Select Case Version
            Case FRM_SETUP.sqlVersion.sql2008
                SqlSetupApp = setupPath & "setup.exe /qs " & _
                  "/ACTION=INSTALL " & _
                  "/FEATURES=SQL,Tools " & _
                  "/INSTANCENAME=" & """" & NomeIstanza & """ " & _
                  "/SQLSVCACCOUNT=" & """" & "NT AUTHORITY\SYSTEM" & """ " & _
                  "/SECURITYMODE=" & """" & "SQL" & """ " & _
                  "/SQLSYSADMINACCOUNTS=" & """" & "Builtin\Administrators" & """ " & _
                  "/BROWSERSVCSTARTUPTYPE=" & """" & "Automatic" & """ " & _
                  "/TCPENABLED=1 " & _
                  "/SAPWD=" & """" & PasswordSa & """ " & " "

                If SqlPath <> "" Then
                    SqlSetupApp = SqlSetupApp & " /INSTALLSQLDATADIR=" & """" & SqlPath & """ "
                End If
            ' These later versions also need /IACCEPTSQLSERVERLICENSETERMS. A custom location goes
            ' in /INSTANCEDIR, while 2008 uses /INSTALLSQLDATADIR.
            Case FRM_SETUP.sqlVersion.sql2008R2, FRM_SETUP.sqlVersion.sql2012, FRM_SETUP.sqlVersion.sql2014
                SqlSetupApp = setupPath & "setup.exe /Qs " &
                    "/ACTION=INSTALL " &
                    "/INSTANCENAME=""" & NomeIstanza & """ " &
                    "/TCPENABLED=1 " &
                    "/SQLSVCACCOUNT=""NT AUTHORITY\SYSTEM"" " &
                    "/SECURITYMODE=SQL " &
                    "/SAPWD=""" & PasswordSa & """  " &
                    "/BROWSERSVCSTARTUPTYPE=AUTOMATIC " &
                    "/IACCEPTSQLSERVERLICENSETERMS"


                If SqlPath <> "" Then
                    SqlSetupApp = SqlSetupApp & " /INSTANCEDIR=""" & SqlPath & """ "
                End If
        End Select

        Dim retVal As Integer = ShelledAPP(SqlSetupApp)
        If retVal <> WAIT_FAILED AndAlso retVal <> WAIT_ABANDONED AndAlso retVal <> WAIT_TIMEOUT Then Exit Sub

        MsgBox("Installazione Sql Express non terminata." & vbCrLf & "Jalvotro Sprint non può procedere all'installazione 'Server' senza un motore SQL installato", vbExclamation, LabelMsgboxApplicazione)

        Exit Sub

ErrorHandler:

    End Sub


    Public Sub PwdVuotaSql2005(ByRef NomeIstanza As String, ByRef PasswordSa As String)

        On Error GoTo ErrorHandler

        Exit Sub

ErrorHandler:

        MsgBox("Si è verificato un errore nelle impostazioni della password vuota")

    End Sub

    ''' <summary>
    ''' The path is put directly in front of the MSI file name, so it must end with a backslash.
    ''' Example: "D:\Setup\" gives msiexec /I "D:\Setup\SQLServer2005_BC.msi" /passive.
    ''' </summary>
    Public Sub InstallBackWCompatibility(ByVal PathSqlBCKWCompatibility As String)

        On Error GoTo ErrorHandler

        Dim BackWComp As String
        BackWComp = "msiexec /I ""{0}SQLServer2005_BC.msi"" " & _
                  "/passive"

        Dim setupstring As String
        setupstring = String.Format(BackWComp, PathSqlBCKWCompatibility)

        Dim retVal As Integer = ShelledAPP(setupstring)
        If retVal <> WAIT_FAILED AndAlso retVal <> WAIT_ABANDONED AndAlso retVal <> WAIT_TIMEOUT Then Exit Sub

        MsgBox("Installazione Componenti per la retrocompatibilità di SQL Server non terminata." & vbCrLf & "Jalvotro Sprint potrebbe non funzionare correttamente con database di versione precedente alla 2008", vbExclamation, LabelMsgboxApplicazione)

        Exit Sub

ErrorHandler:
        MsgBox(Err.Description)

    End Sub

    ''' <summary>
    ''' Runs the Management Studio Express MSI from the SQL2005 folder beside the setup, or from a
    ''' browsed folder, and waits for it through ShelledAPP.
    ''' </summary>
    Public Sub InstallSqlManagStudio()

        On Error GoTo ErrorHandler

        Dim ManStudioSetupApp As String
        Dim SetupPath As String = strCurrentInstLocation & "\SQL2005\"
        If Not System.IO.Directory.Exists(SetupPath) Then
            SetupPath = MainForm.BrowseFolder(MainForm.Handle.ToInt32, "Percorso SQL Management Studio ..\SQL2005\") & "\"
            If SetupPath = "" Then Exit Sub
        End If

        ManStudioSetupApp = "msiexec /I """ & SetupPath & "SQLServer2005_SSMSEE.msi"

        Dim retVal2 As Integer = ShelledAPP(ManStudioSetupApp)
        If retVal2 <> WAIT_FAILED AndAlso retVal2 <> WAIT_ABANDONED AndAlso retVal2 <> WAIT_TIMEOUT Then Exit Sub

        MsgBox("Installazione della console grafica non terminata.", vbExclamation, LabelMsgboxApplicazione)

        Exit Sub

ErrorHandler:
        MsgBox(Err.Description)

    End Sub

    ''' <summary>
    ''' Registers a managed assembly for COM with SetCodeBase, so COM can find the file by its path.
    ''' Returns S_OK when no exception occurs, and SELFREG_E_TYPELIB when loading or registering
    ''' throws.
    ''' </summary>
    Public Function DllRegisterServer(ByVal pfile As String) As Integer
        Try
            Dim asm As Reflection.Assembly = Reflection.Assembly.LoadFrom(pfile)
            Dim regServices As New Runtime.InteropServices.RegistrationServices()
            Dim bResult As Boolean = regServices.RegisterAssembly(asm, Runtime.InteropServices.AssemblyRegistrationFlags.SetCodeBase)
            asm = Nothing
            regServices = Nothing
            Return S_OK
        Catch ex As Exception
            Return SELFREG_E_TYPELIB
        End Try
    End Function

    Public Function DllUnregisterServer(ByVal pfile As String) As Boolean
        Try
            ' pfile is the assembly's file path, as in DllRegisterServer. Its bytes are loaded, so
            ' the file stays free to be replaced or deleted. Any failure returns False.
            Dim asm As Reflection.Assembly = Reflection.Assembly.Load(IO.File.ReadAllBytes(pfile))
            Dim regServices As New Runtime.InteropServices.RegistrationServices()
            Dim bResult As Boolean = regServices.UnregisterAssembly(asm)
            asm = Nothing
            regServices = Nothing
            Return bResult
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Shadows the VB Right inside this module. Returns the last c characters, or the whole string
    ''' when it is shorter than c. Example: Right("ab", 5) gives "ab".
    ''' </summary>
    Public Function Right(ByVal s As String, ByVal c As Short) As String
        If Not (s.Length < c) Then
            Return s.Substring(s.Length - c, c)
        Else
            Return s
        End If
    End Function

    ''' <summary>
    ''' Shadows the VB Left inside this module. Returns up to c characters from the start, clamped
    ''' to the string's length. A negative c makes Substring throw, which is what happens when InStr
    ''' finds no match and a caller passes its result minus 1.
    ''' </summary>
    Public Function Left(ByVal s As String, ByVal c As Short) As String
        Return s.Substring(0, Math.Min(s.Length, CInt(c)))
    End Function
End Module
