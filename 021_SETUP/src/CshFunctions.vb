Imports System.Runtime.InteropServices


Friend Module MDL_TASKLIST

    '  C H I U S U R A   P R O C E S S I   '
    Public Declare Function TerminateProcess Lib "kernel32" (ByVal hProcess As Int32, ByVal uExitCode As Int32) As Int32
    Public Declare Function GetCurrentProcessId Lib "kernel32" () As Int32

    ''' <summary>
    ''' Access rights 1024 (&amp;H400) and 16 (&amp;H10). They are usually combined with Or for the
    ''' process handle that the psapi module calls below need.
    ''' </summary>
    Public Const PROCESS_QUERY_INFORMATION As Short = 1024
    Public Const PROCESS_VM_READ As Short = 16
    Public Const hNull As Short = 0


    ''' <summary>
    ''' Call Process32First once on a snapshot from CreateToolhelp32Snapshot, then call
    ''' Process32Next until it returns zero. Set lppe.dwSize to the size of PROCESSENTRY32 before
    ''' the first call.
    ''' </summary>
    Public Declare Function Process32First Lib "kernel32" (ByVal hSnapshot As Integer, ByRef lppe As PROCESSENTRY32) As Integer
    Public Declare Function Process32Next Lib "kernel32" (ByVal hSnapshot As Integer, ByRef lppe As PROCESSENTRY32) As Integer
    ''' <summary>
    ''' lpidProcess is ByRef Integer, so the caller passes the first element of an Integer array. cb
    ''' is that array's size in bytes. The process count is cbNeeded \ 4, so 40 bytes means 10 IDs.
    ''' </summary>
    Public Declare Function EnumProcesses Lib "psapi.dll" (ByRef lpidProcess As Integer, ByVal cb As Integer, ByRef cbNeeded As Integer) As Integer
    ''' <summary>
    ''' This is the ANSI export, and it writes into ModuleName in place. The string must already
    ''' hold at least nSize characters, and the return value is the number of characters copied.
    ''' </summary>
    Public Declare Function GetModuleFileNameExA Lib "psapi.dll" (ByVal hProcess As Integer, ByVal hModule As Integer, ByVal ModuleName As String, ByVal nSize As Integer) As Integer
    Public Declare Function EnumProcessModules Lib "psapi.dll" (ByVal hProcess As Integer, ByRef lphModule As Integer, ByVal cb As Integer, ByRef cbNeeded As Integer) As Integer


    Public Const STANDARD_RIGHTS_REQUIRED = &HF0000
    Public Const SYNCHRONIZE = &H100000
    ''' <summary>
    ''' Evaluates to &amp;HF0000 Or &amp;H100000 Or &amp;HFFF = &amp;H1F0FFF.
    ''' </summary>
    Public Const PROCESS_ALL_ACCESS = (STANDARD_RIGHTS_REQUIRED Or SYNCHRONIZE Or &HFFF)
    ''' <summary>
    ''' With this flag the snapshot covers every process, and the th32ProcessID argument is ignored.
    ''' </summary>
    Public Const TH32CS_SNAPPROCESS As Int32 = 2&

    Public Declare Function CreateToolhelp32Snapshot Lib "kernel32" (ByVal dwFlags As Int32, ByVal th32ProcessID As Int32) As Int32
    '  API PER VISUALIZZARE ICONA ASSOCIATA AD UN FILE   '
    '  F I N E  GESTIONE  P R O C E S S I  '


    Declare Function SHGetFileInfo Lib "shell32.dll" Alias "SHGetFileInfoA" (ByVal pszPath As String, ByVal dwAttributes As Integer, ByRef psfi As SHFILEINFO, ByVal cbSizeFileInfo As Integer, ByVal uFlags As Integer) As Integer
    Declare Function DeleteObject Lib "gdi32" (ByVal hObject As Integer) As Integer
    ''' <summary>
    ''' Keeps all but the last character, so "abc" &amp; Chr(0) becomes "abc". s itself is not
    ''' changed.
    ''' </summary>
    Public Function StrZToStr(ByRef s As String) As String
        Return MDL_SETUP.Left(s, Len(s) - 1)
    End Function
    ''' <summary>
    ''' Five Integer fields make 20 bytes, and cbSizeofStruct is meant to hold that size.
    ''' </summary>
    Structure PictDesc
        Dim cbSizeofStruct As Integer
        Dim picType As Integer
        Dim hImage As Integer
        Dim xExt As Integer
        Dim yExt As Integer
    End Structure
    ''' <summary>
    ''' The fixed-length arrays are marshalled inline as 260 and 80 characters. This is the layout
    ''' the ANSI SHGetFileInfoA expects, and cbSizeFileInfo should be the size of this structure.
    ''' </summary>
    Structure SHFILEINFO
        Dim hIcon As Integer
        Dim iIcon As Integer
        Dim dwAttributes As Integer
        <VBFixedString(260), Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, sizeconst:=260)> Dim szDisplayName() As Char
        <VBFixedString(80), Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, sizeconst:=80)> Dim szTypeName() As Char
    End Structure
    ''' <summary>
    ''' 4 + 2 + 2 + 8 bytes = 16. Call Initialize before use, because Data4 stays Nothing until
    ''' ReDim Data4(7) gives it indices 0 to 7.
    ''' </summary>
    Structure Guid
        Dim Data1 As Integer
        Dim Data2 As Short
        Dim Data3 As Short
        <VBFixedArray(7)> Dim Data4() As Byte

        Public Sub Initialize()
            ReDim Data4(7)
        End Sub
    End Structure
    Enum EGetIconTypeConstants
        egitSmallIcon = 1
        ''' <summary>
        ''' Takes the value 2, following egitSmallIcon = 1.
        ''' </summary>
        egitLargeIcon
    End Enum
    Enum EShellGetFileInfoConstants
        SHGFI_ICON = &H100                    'get icon
        SHGFI_DISPLAYNAME = &H200             'get display name
        SHGFI_TYPENAME = &H400                'get type name
        SHGFI_ATTRIBUTES = &H800              'get attributes
        SHGFI_ICONLOCATION = &H1000           'get icon location
        SHGFI_EXETYPE = &H2000                'return exe type
        SHGFI_SYSICONINDEX = &H4000           'get system icon index
        SHGFI_LINKOVERLAY = &H8000            'put a link overlay on icon
        SHGFI_SELECTED = &H10000              'show icon in selected state
        SHGFI_ATTR_SPECIFIED = &H20000        'get only specified attributes
        ''' <summary>
        ''' Because this value is zero, a large icon is what you get when SHGFI_SMALLICON is not
        ''' set. Flags combine with Or, for example SHGFI_ICON Or SHGFI_SMALLICON = &amp;H101.
        ''' </summary>
        SHGFI_LARGEICON = &H0                 'get large icon
        SHGFI_SMALLICON = &H1                 'get small icon
        SHGFI_OPENICON = &H2                  'get open icon
        SHGFI_SHELLICONSIZE = &H4             'get shell size icon
        SHGFI_PIDL = &H8                      'pszPath is a pidl
        SHGFI_USEFILEATTRIBUTES = &H10        'use passed dwFileAttribute
    End Enum

    Public Structure OSVERSIONINFO
        ''' <summary>
        ''' Set this field to 5 × 4 + 128 = 148 bytes before the structure is passed to the system.
        ''' </summary>
        Dim dwOSVersionInfoSize As Integer
        Dim dwMajorVersion As Integer
        Dim dwMinorVersion As Integer
        Dim dwBuildNumber As Integer
        Dim dwPlatformId As Integer
        <VBFixedString(128), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=128)> Dim szCSDVersion() As Char
    End Structure

    'actual size of MAX_PATH is 260
    Public Structure PROCESSENTRY32
        ''' <summary>
        ''' Nine Integers (36 bytes) plus 260 characters make 296 bytes, and that size must be
        ''' written here before Process32First.
        ''' </summary>
        Dim dwSize As Integer
        Dim cntUsage As Integer
        Dim th32ProcessID As Integer
        Dim th32DefaultHeapID As Integer
        Dim th32ModuleID As Integer
        Dim cntThreads As Integer
        Dim th32ParentProcessID As Integer
        Dim pcPriClassBase As Integer
        Dim dwFlags As Integer
        ''' <summary>
        ''' The name ends at the first Chr(0), so trim it there before use.
        ''' </summary>
        <VBFixedString(260), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=260)> Dim szExeFile() As Char
    End Structure

End Module

''' <summary>
''' Cancel is passed ByRef in Start, BeforeInstall and BeforeUninstall. An implementation can set it
''' to True to signal cancellation back to the caller.
''' </summary>
Public Interface ISetupPrs

    Sub Initialize()
    Sub Start(ByRef Cancel As Boolean, ByVal UninstallMode As Boolean, ByVal IsJalvotroSprint As Boolean, versioneSetup As String)
    Sub BeforeInstall(ByRef Cancel As Boolean, ByVal DestinationDirectory As String, versioneInstallata As String, buildInstallata As String)
    Sub AfterInstall(ByVal ExecutedWithoutErrors As Boolean)
    Sub BeforeUninstall(ByRef Cancel As Boolean, ByVal DestinationDirectory As String, versioneInstallata As String, buildInstallata As String)
    Sub AfterUninstall(ByVal ExecutedWithoutErrors As Boolean)
    Sub Terminate()

End Interface

''' <summary>
''' The values are distinct powers of two, so they can be combined with Or.
''' </summary>
Public Enum SLGP_FLAGS
    SLGP_SHORTPATH = 1
    SLGP_UNCPRIORITY = 2
    SLGP_RAWPATH = 4
End Enum
