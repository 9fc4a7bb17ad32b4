' Starts a program under another account's credentials and reports facts about the current Windows
' user. RunAsUser reads the OS version and picks one of two launch paths. On NT-family systems
' with major version 5 or higher, W2KRunAsUser makes a single CreateProcessWithLogonW call.
' Otherwise NT4RunAsUser first gets a token with LogonUser and then calls CreateProcessAsUser.
' Both paths return 0 on success or the Win32 error code on failure. They close every handle they
' receive, so the caller gets no way to wait on or track the started process.
Option Compare Text
Option Explicit On
Imports System.Runtime.InteropServices
Imports System.Security
Imports System.Security.Principal
Imports System.Windows.Forms


Module MDLFW_RUNAS

    Private Declare Function LogonUser Lib "advapi32.dll" Alias "LogonUserA" (ByVal lpszUsername As String, ByVal lpszDomain As String, ByVal lpszPassword As String, ByVal dwLogonType As Integer, ByVal dwLogonProvider As Integer, ByRef phToken As Integer) As Integer
    Private Declare Function CreateProcessAsUser Lib "advapi32.dll" Alias "CreateProcessAsUserA" (ByVal hToken As Integer, ByVal lpApplicationName As Integer, ByVal lpCommandLine As String, ByVal lpProcessAttributes As Integer, ByVal lpThreadAttributes As Integer, ByVal bInheritHandles As Integer, ByVal dwCreationFlags As Integer, ByVal lpEnvironment As Integer, ByVal lpCurrentDirectory As String, ByRef lpStartupInfo As STARTUPINFO, ByRef lpProcessInformation As PROCESS_INFORMATION) As Integer
    Private Declare Unicode Function CreateProcessWithLogonW Lib "advapi32.dll" (ByVal lpUsername As String, ByVal lpDomain As String, ByVal lpPassword As String, ByVal dwLogonFlags As Integer, ByVal lpApplicationName As Integer, ByVal lpCommandLine As String, ByVal dwCreationFlags As Integer, ByVal lpEnvironment As Integer, ByVal lpCurrentDirectory As String, ByRef lpStartupInfo As STARTUPINFO, ByRef lpProcessInformation As PROCESS_INFORMATION) As Integer
    Private Declare Function CloseHandle Lib "kernel32.dll" (ByVal hObject As Integer) As Integer
    Private Declare Function SetErrorMode Lib "kernel32.dll" (ByVal uMode As Integer) As Integer
    Private Declare Function GetVersionExA Lib "kernel32.dll" (ByRef lpVersionInformation As OSVERSIONINFO) As Short
    Private Declare Function apiWkStationUser Lib "Netapi32" Alias "NetWkstaUserGetInfo" (ByVal reserved As Integer, ByVal Level As Integer, ByRef bufptr As Integer) As Integer
    Private Declare Function apiStrLenFromPtr Lib "kernel32" Alias "lstrlenW" (ByVal lpString As Integer) As Integer
    ''' <summary>
    ''' Plain Declare statements record the Win32 last error, which is why the launch functions can
    ''' read Err.LastDllError right after a failed call.
    ''' </summary>
    Private Declare Sub sapiCopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByVal pDst As Object, ByVal pSrc As String, ByVal ByteLen As Long)
    Private Declare Function NetWkstaGetInfo Lib "Netapi32" (ByVal servername As Integer, ByVal Level As Integer, ByRef bufptr As Integer) As Integer
    Private Declare Function GetUserName Lib "advapi32.dll" Alias "GetUserNameA" (ByVal lpBuffer As String, ByRef nSize As Integer) As Integer

    Public Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByVal pDst As IntPtr, ByVal pSrc As String, ByVal ByteLen As Long)
    Private Declare Function lstrlenW Lib "kernel32" (ByVal lpString As Integer) As Integer

    ''' <summary>
    ''' Each field is an Integer that holds a pointer to a string, not the text itself. The text has
    ''' to be read through the pointer, for example with fStringFromPtr.
    ''' </summary>
    Private Structure WKSTA_INFO_102
        Dim wki102_platform_id As Integer
        Dim wki102_computername As Integer
        Dim wki102_langroup As Integer
        Dim wki102_ver_major As Integer
        Dim wki102_ver_minor As Integer
        Dim wki102_lanroot As Integer
        Dim wki102_logged_on_users As Integer
    End Structure
    Private Structure WKSTA_USER_INFO_1
        Dim wkui1_username As Integer
        Dim wkui1_logon_domain As Integer
        Dim wkui1_oth_domains As Integer
        Dim wkui1_logon_server As Integer
    End Structure
    Private Structure WKSTA_USER_INFO_0
        Dim wkui0_username As Integer
    End Structure

    ''' <summary>
    ''' The field order and the 128-character buffer must match the native layout, because
    ''' GetVersionExA fills it in place.
    ''' </summary>
    Private Structure OSVERSIONINFO
        Dim dwOSVersionInfoSize As Integer
        Dim dwMajorVersion As Integer
        Dim dwMinorVersion As Integer
        Dim dwBuildNumber As Integer
        Dim dwPlatformId As Integer
        <VBFixedString(128), MarshalAs(UnmanagedType.ByValArray, SizeConst:=128)> Public szCSDVersion() As Char
    End Structure
    ''' <summary>
    ''' Field order and sizes mirror the native STARTUPINFO. Callers leave every field at zero
    ''' except cb, which must hold the structure size.
    ''' </summary>
    Private Structure STARTUPINFO
        Dim cb As Integer
        Dim lpReserved As Integer
        Dim lpDesktop As Integer
        Dim lpTitle As Integer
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
    ''' Receives the handles and ids of the new process. The launch functions close both handles
    ''' right after a successful start.
    ''' </summary>
    Private Structure PROCESS_INFORMATION
        Dim hProcess As Integer
        Dim hThread As Integer
        Dim dwProcessId As Integer
        Dim dwThreadId As Integer
    End Structure

    Private Const CREATE_DEFAULT_ERROR_MODE = &H4000000
    Private Const LOGON_WITH_PROFILE As Short = &H1
    Private Const LOGON_NETCREDENTIALS_ONLY As Short = &H2

    Private Const LOGON32_LOGON_INTERACTIVE As Short = 2
    Private Const LOGON32_PROVIDER_DEFAULT As Short = 0

    Private Const VER_PLATFORM_WIN32_NT As Short = 2
    Private Const NERR_SUCCESS = 0
    Private Const MAX_PREFERRED_LENGTH = -1
    Private Const ERROR_MORE_DATA = 234
    Private Const LB_SETTABSTOPS = &H192

    ''' <summary>
    ''' When GetCurrent gives no identity, the function returns its default of False.
    ''' </summary>
    Public Function VerifyIsUserAnAdmin() As Boolean
        Dim identity As WindowsIdentity = WindowsIdentity.GetCurrent
        Dim pricipal As WindowsPrincipal
        If Not (identity Is Nothing) Then
            pricipal = New WindowsPrincipal(identity)
            VerifyIsUserAnAdmin = pricipal.IsInRole(WindowsBuiltInRole.Administrator)
        End If
    End Function

    Public Function CurrentUser() As String
        Dim result = System.Windows.Forms.SystemInformation.UserName.ToString

        CurrentUser = Trim(result)
    End Function

    ''' <summary>
    ''' Any error while reading the domain name is turned into a result of Nothing rather than
    ''' raised.
    ''' </summary>
    Public Function fUserNTDomain() As String
        On Error GoTo goError
        fUserNTDomain = System.Environment.UserDomainName
goSortie:
        Exit Function
goError:
        fUserNTDomain = Nothing
        Resume goSortie
    End Function


    Private Function fStringFromPtr(ByRef lngPtr As Integer) As String
        Dim bArr() As Byte
        Dim lngLen As Integer
        ' lstrlenW counts UTF-16 characters, so the count is doubled to get bytes. For example, 5
        ' characters give 10 bytes and an array indexed 0 to 9.
        lngLen = apiStrLenFromPtr(lngPtr) * 2
        ' For a zero-length string, no copy is made and the result stays Nothing.
        If lngLen > 0 Then
            ReDim bArr(0 To lngLen - 1)
            sapiCopyMemory(bArr(0), CType(lngPtr, String), lngLen)
            fStringFromPtr = System.Text.Encoding.Unicode.GetString(bArr)
        End If
    End Function


    Public Function W2KRunAsUser(ByVal UserName As String, ByVal Password As String, ByVal DomainName As String, ByVal CommandLine As String, ByVal CurrentDirectory As String) As Integer
        Dim pi As PROCESS_INFORMATION
        Dim creationResult As Integer
        Dim siStartupInfo As STARTUPINFO
        ' cb is set to the size of the structure, which the API requires before it reads the rest.
        siStartupInfo.cb = Len(siStartupInfo)
        ' Each string gets an explicit terminating null before it is passed. The Unicode declare
        ' sends them as UTF-16.
        Dim z As String = UserName + Chr(0)
        Dim d As String = DomainName + Chr(0)
        Dim p As String = Password + Chr(0)
        Dim cL As String = CommandLine + Chr(0)
        Dim cDir As String = CurrentDirectory + Chr(0)
        ' LOGON_WITH_PROFILE loads the user's profile. The application name and environment
        ' arguments are both zero here, so the program to run is taken from the command line.
        creationResult = CreateProcessWithLogonW(z, d, p, LOGON_WITH_PROFILE, LOGON32_PROVIDER_DEFAULT, cL, CREATE_DEFAULT_ERROR_MODE, LOGON32_PROVIDER_DEFAULT, _
                                                cDir, siStartupInfo, pi)
        ' A nonzero result means the process started.
        If creationResult Then
            CloseHandle(pi.hThread)
            CloseHandle(pi.hProcess)
            W2KRunAsUser = 0
        Else

            W2KRunAsUser = Err.LastDllError
        End If
    End Function

    Public Function NT4RunAsUser(ByVal UserName As String, ByVal Password As String, ByVal DomainName As String, ByVal CommandLine As String, ByVal CurrentDirectory As String) As Integer
        Dim hToken As Integer
        Dim rc As Integer
        Dim result As Integer
        ' Only the token from this call is used. The message box is shown here, whatever the
        ' caller wants.
        rc = LogonUser(UserName, DomainName, Password, LOGON_NETCREDENTIALS_ONLY, _
                        LOGON32_PROVIDER_DEFAULT, hToken)
        If rc = 0 Then
            result = Err.LastDllError
            MsgBox("LogonUser() failed with error " & Err.LastDllError, MsgBoxStyle.Exclamation)
        Else
            ' Initialize the STARTUPINFO structure.
            Dim siStartupInfo As New STARTUPINFO
            Dim piProcessInfo As PROCESS_INFORMATION
            siStartupInfo.cb = Len(siStartupInfo)
            ' Create the new process.
            rc = CreateProcessAsUser(hToken, 0, CommandLine, 0, 0, 0, CREATE_DEFAULT_ERROR_MODE, 0, _
            CurrentDirectory, siStartupInfo, piProcessInfo)
            ' The token is closed on both outcomes, so it is never left open once the process call
            ' returns.
            If rc = 0 Then
                result = Err.LastDllError
                Call CloseHandle(hToken)
            Else
                ' Close open process and thread handles.
                Call CloseHandle(hToken)
                Call CloseHandle(piProcessInfo.hThread)
                Call CloseHandle(piProcessInfo.hProcess)
                result = 0
            End If

        End If
        NT4RunAsUser = result
    End Function

    Public Function RunAsUser(ByVal UserName As String, ByVal Password As String, ByVal DomainName As String, ByVal CommandLine As String, ByVal CurrentDirectory As String) As Integer

        Dim os As OSVERSIONINFO
        os.dwOSVersionInfoSize = Len(os)
        ' Fills the character array with 128 elements so it matches the SizeConst the marshaller
        ' expects.
        os.szCSDVersion = Space(128)
        ' The return value is not checked. If the call fails, the fields stay zero, platform 0
        ' does not match, and the NT4 path is taken.
        GetVersionExA(os)
        Dim result As Integer

        ' For example, platform 2 with major version 6 goes to W2KRunAsUser, while major version 4
        ' goes to NT4RunAsUser.
        If os.dwPlatformId = VER_PLATFORM_WIN32_NT And os.dwMajorVersion >= 5 Then
            result = W2KRunAsUser(UserName, Password, DomainName, CommandLine, CurrentDirectory)
        Else
            result = NT4RunAsUser(UserName, Password, DomainName, CommandLine, CurrentDirectory)
        End If

        RunAsUser = result

    End Function

End Module
