' Detects the running Windows version once, when an instance is built, and exposes the result as
' public fields. The constructor clears the fields and then runs a two-pass probe. A basic
' GetVersionExA call fills the name, version, build and service pack text. For NT 4.0 with Service
' Pack 6 or later, and for major versions 5 and 6, a second call with the extended structure adds
' service pack numbers, suite flags and product type, and may rename the OS. Is64bit stands apart
' and asks kernel32 whether the current process runs under WOW64. Option Compare Text makes every
' string comparison here case-insensitive, including the service pack test.
Option Compare Text

Imports System.Runtime.InteropServices

Friend Class clsOS

    'OSVERSIONINFO(EX) &amp; CO. --------------------------------------------------------------------
    Private Declare Function GetVersionEx Lib "kernel32" Alias "GetVersionExA" (ByRef lpVersionInformation As OSVERSIONINFO) As Short
    Private Declare Function GetVersionAdv Lib "kernel32" Alias "GetVersionExA" (ByRef lpVersionInformation As OSVERSIONINFOEX) As Integer
    Private Declare Function GetModuleHandle Lib "kernel32" Alias "GetModuleHandleA" (ByVal lpModuleName As String) As Integer
    ''' <summary>
    ''' The Boolean passed ByRef is marshalled as a 4-byte Win32 BOOL, which is the type the API
    ''' writes into.
    ''' </summary>
    Private Declare Function IsWow64Process Lib "kernel32" (ByVal hProc As Integer, ByRef bWow64Process As Boolean) As Int32

    Private Declare Function GetCurrentProcess Lib "kernel32" () As Integer

    ''' <summary>
    ''' Bit flags tested against wSuiteMask of the extended structure; several can be set at once,
    ''' so each is checked with And rather than compared for equality.
    ''' </summary>
    Enum WinSuiteMask
        VER_SUITE_SMALLBUSINESS = 1 'Microsoft Small Business Server is installed.
        VER_SUITE_ENTERPRISE = 2 'Windows 2000 Advanced Server Is installed. 
        VER_SUITE_BACKOFFICE = 4 'Microsoft BackOffice components are installed. 
        VER_SUITE_COMMUNICATIONS = 8 'Communications Server Is installed. 
        VER_SUITE_TERMINAL = 16 'Terminal Services is installed. 
        VER_SUITE_SMALLBUSINESS_RESTRICTED = 32 'Microsoft Small Business Server Is installed With the restrictive client license in force. 
        VER_SUITE_EMBEDDEDNT = 64 'Windows XP Embedded Is installed. 
        VER_SUITE_DATACENTER = 128 'Windows 2000 Datacenter Server Is installed. 
        VER_SUITE_SINGLEUSERTS = 256 'Remote Desktop Is supported, but only one interactive session Is supported. This value Is unused In the registry. 
        VER_SUITE_PERSONAL = 512 'Windows XP Home Edition Is installed. 
        VER_SUITE_BLADE = 1024 'Web Edition is installed.
    End Enum

    ''' <summary>
    ''' Values compared with wProductType of the extended structure; exactly one of them applies to
    ''' a given system.
    ''' </summary>
    Enum WinProdType
        VER_NT_WORKSTATION = 1 'not a domain controller, server, or remote access server
        VER_NT_DOMAIN_CONTROLLER = 2 'domain controller
        VER_NT_SERVER = 3 'server or remote access server
    End Enum

    ''' <summary>
    ''' These fields are filled only by the constructor and are never refreshed, so they describe
    ''' the system as it was when the instance was created. Fields the probe does not reach keep the
    ''' empty string or 0 set at initialization.
    ''' </summary>
    Public OS_Name As String
    Public OS_MajorVersion As Integer
    Public OS_Version As String
    Public OS_Build As String
    Public OS_Additional As String
    Public OS_ServicePack
    Public OS_Suite As String
    Public OS_ProductType As String

    ''' <summary>
    ''' Marshalled by position to the ANSI OSVERSIONINFO, so the field order and the 128-character
    ''' fixed buffer must match the API layout. Len of this structure is 5 × 4 + 128 = 148 bytes,
    ''' which is the size the first call reports.
    ''' </summary>
    Private Structure OSVERSIONINFO
        Dim dwOSVersionInfoSize As Integer
        Dim dwMajorVersion As Integer
        Dim dwMinorVersion As Integer
        Dim dwBuildNumber As Integer
        Dim dwPlatformId As Integer
        <VBFixedString(128), MarshalAs(UnmanagedType.ByValTStr, sizeconst:=128)> Public szCSDVersion As String
    End Structure

    ''' <summary>
    ''' Same leading layout as OSVERSIONINFO, followed by the extended tail. 20 bytes of integers +
    ''' 128 of text + 3 × 2 of Int16 + 2 bytes = 156, the size written before the second call.
    ''' </summary>
    Private Structure OSVERSIONINFOEX
        Dim dwOSVersionInfoSize As Integer
        Dim dwMajorVersion As Integer
        Dim dwMinorVersion As Integer
        Dim dwBuildNumber As Integer
        Dim dwPlatformId As Integer
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=128)> Public szCSDVersion As String
        Dim wServicePackMajor As Int16
        Dim wServicePackMinor As Int16
        Dim wSuiteMask As Int16
        Dim wProductType As Byte
        Dim wReserved As Byte
    End Structure

    ''' <summary>
    ''' Resets all public fields before probing, so any branch that sets nothing leaves an empty
    ''' result instead of an undefined one.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        OS_Name = ""
        OS_MajorVersion = 0
        OS_Version = ""
        OS_Build = ""
        OS_Additional = ""
        OS_ServicePack = ""
        OS_Suite = ""
        OS_ProductType = ""

        Call GetOSVersionInfo()
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Maps major, minor and platform numbers to a name. It also sets bGIAdv, which decides whether
    ''' the extended query runs afterwards and can refine the name and product type. If the first
    ''' call fails (returns 0), every field stays at its initialized value.
    ''' </summary>
    Private Sub GetOSVersionInfo()
        Dim VerInfoEX As OSVERSIONINFOEX
        Dim VerInfo As OSVERSIONINFO
        Dim ret As Integer
        Dim bGIAdv As Boolean

        bGIAdv = False
        ' The API checks this size field to learn which structure it was given, so it must be set
        ' before the call.
        VerInfo.dwOSVersionInfoSize = Len(VerInfo)
        ret = GetVersionEx(VerInfo)

        If ret <> 0 Then

            Select Case VerInfo.dwMajorVersion
                Case 3
                    Select Case VerInfo.dwPlatformId
                        Case 2 'VER_PLATFORM_WIN32_NT = 2 
                            OS_Name = "Windows NT " & VerInfo.dwMajorVersion & "." & VerInfo.dwMinorVersion
                        Case Else
                            OS_Name = "Versione SO sconosciuta: " & VerInfo.dwMajorVersion & "." & VerInfo.dwMinorVersion
                    End Select
                Case 4
                    Select Case VerInfo.dwMinorVersion
                        Case 0
                            Select Case VerInfo.dwPlatformId
                                Case 1 'VER_PLATFORM_WIN32_WINDOWS = 1
                                    ' Any "B" or "C" in the CSD text marks OSR2. For example, " B"
                                    ' gives Windows 95 OSR2 and an empty buffer gives Windows 95.
                                    If InStr(1, UCase(VerInfo.szCSDVersion), "C", CompareMethod.Text) > 0 Or InStr(1, UCase(VerInfo.szCSDVersion), "B", CompareMethod.Text) > 0 Then
                                        OS_Name = "Windows 95 OSR2"
                                    Else
                                        OS_Name = "Windows 95"
                                    End If
                                Case 2 'VER_PLATFORM_WIN32_NT = 2
                                    OS_Name = "Windows NT 4.0"
                                    'verifica il ServicePack 6 necessario per il NCP
                                    If UCase(Trim(Replace(VerInfo.szCSDVersion, vbNullChar, "", , , CompareMethod.Text))) >= "SERVICE PACK 6" Then
                                        bGIAdv = True
                                    End If
                                Case Else
                                    OS_Name = "Versione SO sconosciuta: " & VerInfo.dwMajorVersion & "." & VerInfo.dwMinorVersion & " Platform " & VerInfo.dwPlatformId
                            End Select
                        Case 10
                            ' An "A" anywhere in the CSD text distinguishes Second Edition from
                            ' plain Windows 98.
                            If InStr(1, UCase(VerInfo.szCSDVersion), "A", CompareMethod.Text) > 0 Then
                                OS_Name = "Windows 98 SE"
                            Else
                                OS_Name = "Windows 98"
                            End If
                        Case 90
                            OS_Name = "Windows ME"
                        Case Else
                            OS_Name = "Versione SO sconosciuta: " & VerInfo.dwMajorVersion & "." & VerInfo.dwMinorVersion
                    End Select
                Case 5
                    bGIAdv = True
                    Select Case VerInfo.dwMinorVersion
                        Case 0
                            OS_Name = "Windows 2000"
                        Case 1
                            OS_Name = "Windows XP"
                        Case 2
                            OS_Name = "Windows .NET"
                        Case Else
                            OS_Name = "Versione SO sconosciuta: " & VerInfo.dwMajorVersion & "." & VerInfo.dwMinorVersion
                    End Select
                Case 6
                    bGIAdv = True
                    Select Case VerInfo.dwMinorVersion
                        Case 0
                            OS_Name = "Windows Vista"
                        Case 1
                            OS_Name = "Windows 7"
                        Case 2
                            OS_Name = "Windows 8"
                        Case Else
                            OS_Name = "Versione SO sconosciuta: " & VerInfo.dwMajorVersion & "." & VerInfo.dwMinorVersion
                    End Select
                Case Else
                    ' Unrecognized major versions skip the extended query, so they keep only the
                    ' unknown-version name plus version, build and CSD text.
                    bGIAdv = False
                    OS_Name = "Versione SO sconosciuta: " & VerInfo.dwMajorVersion & "." & VerInfo.dwMinorVersion
            End Select

            OS_MajorVersion = VerInfo.dwMajorVersion
            OS_Version = VerInfo.dwMajorVersion & "." & VerInfo.dwMinorVersion
            ' The integer build number is converted implicitly to its decimal string.
            OS_Build = VerInfo.dwBuildNumber
            ' The fixed 128-character buffer is padded with null characters. Removing them leaves
            ' only the service pack text, with its spaces kept as they are.
            OS_Additional = Replace(VerInfo.szCSDVersion, vbNullChar, "", , , CompareMethod.Text)

            If bGIAdv = True Then
                ' 156 is the byte size of OSVERSIONINFOEX worked out above; a different value
                ' would make the API treat the buffer as the wrong structure.
                VerInfoEX.dwOSVersionInfoSize = 156
                ret = GetVersionAdv(VerInfoEX)

                If ret <> 0 Then
                    ' ServicePackMajor() and ServicePackMinor()
                    ' identify the latest service pack installed.
                    If ((VerInfoEX.wServicePackMajor > 0) Or (VerInfoEX.wServicePackMinor > 0)) Then
                        OS_ServicePack = "Service Pack " & VerInfoEX.wServicePackMajor & "." & VerInfoEX.wServicePackMinor
                    Else
                        OS_ServicePack = ""
                    End If

                    'If one of these bits is set, the system Or product has that property.
                    OS_Suite = ""
                    If (VerInfoEX.wSuiteMask And &H4) Then OS_Suite = OS_Suite & "Microsoft BackOffice components are installed ,"
                    If (VerInfoEX.wSuiteMask And &H8) Then OS_Suite = OS_Suite & "Communications Server installed ,"
                    If (VerInfoEX.wSuiteMask And &H80) Then OS_Suite = OS_Suite & "Datacenter Server is installed ,"
                    If (VerInfoEX.wSuiteMask And &H40) Then OS_Suite = OS_Suite & "Embedded NT installed ,"
                    If (VerInfoEX.wSuiteMask And &H100) Then OS_Suite = OS_Suite & "Single User ,"
                    If (VerInfoEX.wSuiteMask And &H1) Then OS_Suite = OS_Suite & "Microsoft Small Business Server is installed ,"
                    If (VerInfoEX.wSuiteMask And &H20) Then OS_Suite = OS_Suite & "Microsoft Small Business Server is installed with the restrictive client license in force ,"
                    If (VerInfoEX.wSuiteMask And &H10) Then OS_Suite = OS_Suite & "Terminal Services is installed ,"
                    ' Drops only the final comma. For example, mask &H110 yields "Single User
                    ' ,Terminal Services is installed " with a trailing space. An empty string is
                    ' left unchanged.
                    If Len(OS_Suite) > 2 Then OS_Suite = Left(OS_Suite, Len(OS_Suite) - 1)

                    ' For major 6 this pass overrides OS_Name from the product type, for example a
                    ' server with minor 0 becomes Windows Server 2008. For major 4 and 5 the name
                    ' from the first pass stays and only OS_ProductType is set. Major 6 minors
                    ' other than 0 and 1 leave the product type empty.
                    Select Case VerInfoEX.dwMajorVersion
                        Case 6
                            Select Case VerInfoEX.dwMinorVersion
                                Case 0
                                    Select Case VerInfoEX.wProductType
                                        Case WinProdType.VER_NT_WORKSTATION
                                            OS_Name = "Windows Vista"
                                            ' Only workstations with the personal bit get an
                                            ' edition label; others keep the empty product type.
                                            If (VerInfoEX.wSuiteMask And WinSuiteMask.VER_SUITE_PERSONAL) Then
                                                OS_ProductType = "Home Edition"
                                            End If

                                        Case WinProdType.VER_NT_DOMAIN_CONTROLLER
                                            OS_Name = "Windows Server 2008"
                                            OS_ProductType = "Domain Controller"

                                        Case WinProdType.VER_NT_SERVER
                                            OS_Name = "Windows Server 2008"
                                            If (VerInfoEX.wSuiteMask And WinSuiteMask.VER_SUITE_ENTERPRISE) Then
                                                OS_ProductType = "Enterprise"
                                            Else
                                                OS_ProductType = "Server"

                                            End If
                                    End Select

                                Case 1
                                    Select Case VerInfoEX.wProductType
                                        Case WinProdType.VER_NT_WORKSTATION
                                            OS_Name = "Windows 7"
                                            If (VerInfoEX.wSuiteMask And WinSuiteMask.VER_SUITE_PERSONAL) Then
                                                OS_ProductType = "Home Edition"
                                            End If

                                        Case WinProdType.VER_NT_DOMAIN_CONTROLLER
                                            OS_Name = "Windows Server 2008 R2"
                                            OS_ProductType = "Domain Controller"

                                        Case WinProdType.VER_NT_SERVER
                                            OS_Name = "Windows Server 2008 R2"
                                            If (VerInfoEX.wSuiteMask And WinSuiteMask.VER_SUITE_ENTERPRISE) Then
                                                OS_ProductType = "Enterprise"
                                            Else
                                                OS_ProductType = "Server"

                                            End If
                                    End Select
                            End Select

                        ' Reached only for NT 4.0 whose CSD text passed the Service Pack 6
                        ' comparison, because that is the sole major-4 path that sets bGIAdv.
                        Case 4
                            Select Case VerInfoEX.wProductType
                                Case WinProdType.VER_NT_WORKSTATION
                                    OS_ProductType = "Workstation"

                                Case WinProdType.VER_NT_DOMAIN_CONTROLLER
                                    OS_ProductType = "Domain Controller"

                                Case WinProdType.VER_NT_SERVER
                                    If (VerInfoEX.wSuiteMask And WinSuiteMask.VER_SUITE_ENTERPRISE) Then
                                        'Windows 2000  Advanced  Server 
                                        OS_ProductType = "Advanced Server"
                                    Else
                                        OS_ProductType = "Server"
                                    End If
                            End Select

                        Case 5
                            'Windows XP/.Net
                            Select Case VerInfoEX.dwMinorVersion
                                Case 0
                                    Select Case VerInfoEX.wProductType
                                        ' Numeric literals here stand for the same WinProdType
                                        ' values used by name in the other branches.
                                        Case 1 'VER_NT_WORKSTATION
                                            'Windows 2000 Professional
                                            OS_ProductType = "Professional"

                                        Case 2 'VER_NT_DOMAIN_CONTROLLER
                                            OS_ProductType = "Domain Controller"

                                        Case 3 'VER_NT_SERVER
                                            If (VerInfoEX.wSuiteMask And WinSuiteMask.VER_SUITE_ENTERPRISE) Then
                                                OS_ProductType = "Advanced Server"
                                            Else
                                                OS_ProductType = "Server"

                                            End If
                                    End Select
                                Case 1
                                    Select Case VerInfoEX.wProductType
                                        Case WinProdType.VER_NT_WORKSTATION
                                            'Windows XP
                                            If (VerInfoEX.wSuiteMask And WinSuiteMask.VER_SUITE_PERSONAL) Then
                                                'Windows XP Home Edition
                                                OS_ProductType = "Home Edition"
                                            Else
                                                'Windows XP Professional
                                                OS_ProductType = "Professional"

                                            End If
                                        Case WinProdType.VER_NT_DOMAIN_CONTROLLER
                                            OS_ProductType = "Domain Controller"

                                        Case WinProdType.VER_NT_SERVER
                                            OS_ProductType = "Server"

                                    End Select
                                ' Minor 2 as a workstation maps to an empty product type, so
                                ' OS_Name stays "Windows .NET" with no suffix.
                                Case 2
                                    Select Case VerInfoEX.wProductType
                                        Case WinProdType.VER_NT_WORKSTATION
                                            ' Windows XP Professional x64
                                            OS_ProductType = ""
                                        Case WinProdType.VER_NT_DOMAIN_CONTROLLER
                                            OS_ProductType = "Domain Controller"

                                        Case WinProdType.VER_NT_SERVER
                                            ' Order sets priority when several bits are present:
                                            ' Datacenter wins over Enterprise, which wins over Web
                                            ' (blade). Plain "Server" is used only when none is
                                            ' set.
                                            If (VerInfoEX.wSuiteMask And WinSuiteMask.VER_SUITE_DATACENTER) Then
                                                OS_ProductType = "DataCenter Server"
                                            ElseIf (VerInfoEX.wSuiteMask And WinSuiteMask.VER_SUITE_ENTERPRISE) Then
                                                OS_ProductType = "Enterprise Server"

                                            ElseIf (VerInfoEX.wSuiteMask And WinSuiteMask.VER_SUITE_BLADE) Then
                                                OS_ProductType = "Web Server"

                                            Else
                                                OS_ProductType = "Server"
                                            End If

                                    End Select
                                Case Else
                                    OS_ProductType = ""
                            End Select
                        Case Else
                            OS_ProductType = ""
                    End Select
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the current process runs under WOW64, meaning a 32-bit process on
    ''' 64-bit Windows. Any error, or a kernel32 without the IsWow64Process export, gives False.
    ''' </summary>
    Public Function Is64bit() As Boolean
        'verifica se sistema operativo 64bit e’ abilitato a funzionare in meodalita' 32bit
        Dim isit As Int32
        Dim bOSx64 As Boolean = False
        Dim lpModule As String

        ' Any failure in the lookup or the call jumps to the handler, which returns whatever
        ' bOSx64 holds at that moment (False unless the API already set it).
        On Error GoTo GetOSx64_Error
        lpModule = "kernel32"
        ' The export is looked up by name before it is called, so systems whose kernel32 lacks
        ' IsWow64Process fall through to False instead of failing on the call.
        isit = GetProcAddress( _
            GetModuleHandle(lpModule), _
                "IsWow64Process")
        ' The function is called only when the lookup returned a positive address.
        If isit > 0 Then
            ' GetCurrentProcess returns a pseudo-handle for this process. The API writes its
            ' answer straight into bOSx64, and the integer result is ignored.
            IsWow64Process(GetCurrentProcess(), bOSx64)
        End If
        Return bOSx64

' Shared exit for the error path; it returns the same variable as the normal path.
GetOSx64_Error:
        Return bOSx64

    End Function

End Class
