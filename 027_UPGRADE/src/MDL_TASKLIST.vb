' Declares the Win32 functions, structures and constants for listing running processes, either
' through a toolhelp snapshot or through psapi. It also covers reading a file's shell icon and
' display information, and ending a process. The Ansi declares pass strings as single-byte text.
' The only executable code is Guid.Initialize, which allocates the byte array, and StrZToStr,
' which drops a trailing character. The structure layouts must match the native ones, because the
' APIs write into them directly.
Option Compare Text
Option Explicit On

Imports System.Runtime.InteropServices

Module MDL_TASKLIST
    Public Structure Guid
        Public Data1 As Integer
        Public Data2 As Short
        Public Data3 As Short
        ''' <summary>
        ''' VBFixedArray(7) means bounds 0 to 7, so there are eight bytes. The array stays Nothing
        ''' until Initialize runs, so call it before the structure is passed to native code.
        ''' </summary>
        <VBFixedArray(7)> Public Data4() As Byte

        Public Sub Initialize()
            ReDim Data4(7)
        End Sub
    End Structure

    Public Enum EGetIconTypeConstants
        egitSmallIcon = 1
        egitLargeIcon = 2
    End Enum

    ''' <summary>
    ''' These are bit flags combined with Or. SHGFI_LARGEICON is 0, so it applies whenever
    ''' SHGFI_SMALLICON is absent. For example, SHGFI_ICON Or SHGFI_SMALLICON gives &amp;H101.
    ''' </summary>
    Public Enum EShellGetFileInfoConstants
        SHGFI_ICON = &H100
        SHGFI_DISPLAYNAME = &H200
        SHGFI_TYPENAME = &H400
        SHGFI_ATTRIBUTES = &H800
        SHGFI_ICONLOCATION = &H1000
        SHGFI_EXETYPE = &H2000
        SHGFI_SYSICONINDEX = &H4000
        SHGFI_LINKOVERLAY = &H8000
        SHGFI_SELECTED = &H10000
        SHGFI_ATTR_SPECIFIED = &H20000
        SHGFI_LARGEICON = &H0
        SHGFI_SMALLICON = &H1
        SHGFI_OPENICON = &H2
        SHGFI_SHELLICONSIZE = &H4
        SHGFI_PIDL = &H8
        SHGFI_USEFILEATTRIBUTES = &H10
    End Enum

    Public Structure OSVERSIONINFO
        Dim dwOSVersionInfoSize As Integer
        Dim dwMajorVersion As Integer
        Dim dwMinorVersion As Integer
        Dim dwBuildNumber As Integer
        Dim dwPlatformId As Integer
        <VBFixedString(128), MarshalAs(UnmanagedType.ByValArray, SizeConst:=128)> Public szCSDVersion() As Char
    End Structure

    ''' <summary>
    ''' dwSize must hold the structure size before Process32First is called. szExeFile receives the
    ''' executable name in a 260-character buffer.
    ''' </summary>
    Public Structure PROCESSENTRY32
        Dim dwSize As Integer
        Dim cntUsage As Integer
        Dim th32ProcessID As Integer
        Dim th32DefaultHeapID As Integer
        Dim th32ModuleID As Integer
        Dim cntThreads As Integer
        Dim th32ParentProcessID As Integer
        Dim pcPriClassBase As Integer
        Dim dwFlags As Integer
        <VBFixedString(260), MarshalAs(UnmanagedType.ByValArray, SizeConst:=260)> Public szExeFile() As Char
    End Structure


    Public Declare Ansi Function Process32First Lib "kernel32" (ByVal hSnapshot As Integer, ByRef lppe As PROCESSENTRY32) As Integer
    Public Declare Ansi Function Process32Next Lib "kernel32" (ByVal hSnapshot As Integer, ByRef lppe As PROCESSENTRY32) As Integer

    ''' <summary>
    ''' lpidProcess is passed ByRef as the first element of an Integer array. cb and cbNeeded are
    ''' byte counts, so divide by 4 to get process ids.
    ''' </summary>
    Public Declare Ansi Function EnumProcesses Lib "psapi.dll" (ByRef lpidProcess As Integer, ByVal cb As Integer, ByRef cbNeeded As Integer) As Integer
    Public Declare Ansi Function GetModuleFileNameExA Lib "psapi.dll" (ByVal hProcess As Integer, ByVal hModule As Integer, ByVal ModuleName As String, ByVal nSize As Integer) As Integer
    Public Declare Ansi Function EnumProcessModules Lib "psapi.dll" (ByVal hProcess As Integer, ByRef lphModule As Integer, ByVal cb As Integer, ByRef cbNeeded As Integer) As Integer

    Public Declare Ansi Function CreateToolhelp32Snapshot Lib "kernel32" (ByVal dwFlags As Integer, ByVal th32ProcessID As Integer) As Integer


    Public Declare Ansi Function SHGetFileInfo Lib "shell32.dll" Alias "SHGetFileInfoA" (ByVal pszPath As String, ByVal dwAttributes As Integer, ByRef psfi As SHFILEINFO, ByVal cbSizeFileInfo As Integer, ByVal uFlags As Integer) As Integer
    Public Declare Ansi Function DeleteObject Lib "gdi32" (ByVal hObject As Integer) As Integer


    Public Declare Ansi Function TerminateProcess Lib "kernel32" (ByVal hProcess As Integer, ByVal uExitCode As Integer) As Integer
    Public Declare Ansi Function GetCurrentProcessId Lib "kernel32" () As Integer

    Public Const PROCESS_QUERY_INFORMATION As Short = 1024
    Public Const PROCESS_VM_READ As Short = 16
    Public Const STANDARD_RIGHTS_REQUIRED = &HF0000
    Public Const SYNCHRONIZE = &H100000
    ''' <summary>
    ''' Combines the three parts into &amp;H1F0FFF, that is &amp;HF0000 Or &amp;H100000 Or
    ''' &amp;HFFF.
    ''' </summary>
    Public Const PROCESS_ALL_ACCESS = STANDARD_RIGHTS_REQUIRED Or SYNCHRONIZE Or &HFFF
    Public Const TH32CS_SNAPPROCESS = &H2
    Public Const hNull As Short = 0

    ''' <summary>
    ''' Removes the last character, so "abc" followed by Chr(0) becomes "abc". An empty string gives
    ''' a length of -1, which makes Left raise an ArgumentException.
    ''' </summary>
    Public Function StrZToStr(ByRef s As String) As String
        Return Left(s, Len(s) - 1)
    End Function

    Public Structure PictDesc
        Dim cbSizeofStruct As Integer
        Dim picType As Integer
        Dim hImage As Integer
        Dim xExt As Integer
        Dim yExt As Integer
    End Structure

    ''' <summary>
    ''' The two character arrays must keep the sizes 260 and 80. The size of this structure is what
    ''' SHGetFileInfo expects in cbSizeFileInfo.
    ''' </summary>
    Public Structure SHFILEINFO
        Dim hIcon As Integer
        Dim iIcon As Integer
        Dim dwAttributes As Integer
        <VBFixedString(260), MarshalAs(UnmanagedType.ByValArray, SizeConst:=260)> Public szDisplayName() As Char
        <VBFixedString(80), MarshalAs(UnmanagedType.ByValArray, SizeConst:=80)> Public szTypeName() As Char
    End Structure

End Module
