' Wraps the Windows shell link COM object so that shortcut files can be written from an executable
' path and settings, or read back into fields. The constructor creates one shell link instance
' that is shared by both directions: CreateLink fills it and saves it through its IPersistFile
' view, while GetLinkInfo loads a file into it and copies each setting into private buffers that
' the read-only properties expose. GetSystemFolderPath turns a special-folder id into a path, and
' the hotkey helpers pack and unpack the modifier and key bytes.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices
Imports VB = Microsoft.VisualBasic
Imports System.Text

Public Class cShellLink
Private Const MAX_PATH As Integer = 260

Private Declare Sub CoTaskMemFree Lib "ole32" (ByVal hMem As Integer)
Private Declare Function SHGetPathFromIDList Lib "Shell32" Alias _
    "SHGetPathFromIDListA" (ByVal pidl As Integer, ByVal szPath As _
                            StringBuilder) As Integer
Private Declare Function SHGetSpecialFolderLocation Lib "Shell32" (ByVal _
                                hwndOwner As IntPtr, ByVal nFolder As Integer, ByRef ppidl As _
                                Integer) As Integer

Public Enum MODIFIER
    NONE = 0
    SHIFT = 1
    CTRL = 2
    ALT = 4
    EXT = 8
End Enum

Public Enum SHOW
    Maximized = 3
    Normal = 5
    Minimized = 7
End Enum

''' <summary>
''' Methods are declared in the COM interface's slot order, because calls go by position, not name;
''' reordering or removing any entry makes later calls reach the wrong method.
''' </summary>
<ComImport(), Guid("0000010b-0000-0000-C000-000000000046"),InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
Private Interface IPersistFile

    Sub GetClassID(ByRef pClassID As CLSID)
                                                                            
    Sub IsDirty()
    Sub Load(<MarshalAs(UnmanagedType.BStr)> ByVal pszFileName As String, _
        ByVal dwMode As Integer)

    Sub Save(<MarshalAs(UnmanagedType.BStr)> ByVal pszFileName As String, _
        ByVal fRemember As Integer)

    Sub SaveCompleted(<MarshalAs(UnmanagedType.BStr)> ByVal pszFileName As _
                      String)

    Sub GetCurFile(<Out(), MarshalAs(UnmanagedType.BStr)> ByRef ppszFileName As String)

End Interface

''' <summary>
''' The ANSI variant of the shell link interface, so every string crosses as LPStr; the slot-order
''' rule above applies here too.
''' </summary>
<ComImport(), Guid("000214EE-0000-0000-C000-000000000046"),InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
Private Interface IShellLinkA

    Sub GetPath(<Out(), _
        MarshalAs(UnmanagedType.LPStr)> ByVal pszFile As StringBuilder, _
        ByVal cch As Integer, ByRef pfd As WIN32_FIND_DATAA, ByVal fFlags As _
                Integer)

    Sub GetIDList(ByRef ppidl As Integer)
    Sub SetIDList(ByVal pidl As Integer)

    Sub GetDescription(<Out(), _
        MarshalAs(UnmanagedType.LPStr)> ByVal pszName As StringBuilder, _
        ByVal cch As Integer)

    Sub SetDescription(<MarshalAs(UnmanagedType.LPStr)> ByVal pszName As _
                       String)

    Sub GetWorkingDirectory(<Out(), _
        MarshalAs(UnmanagedType.LPStr)> ByVal pszDir As StringBuilder, ByVal cch As Integer)

    Sub SetWorkingDirectory(<MarshalAs(UnmanagedType.LPStr)> ByVal pszDir As _
                            String)

    Sub GetArguments(<Out(), _
        MarshalAs(UnmanagedType.LPStr)> ByVal pszArgs As StringBuilder, _
        ByVal cch As Integer)

    Sub SetArguments(<MarshalAs(UnmanagedType.LPStr)> ByVal pszArgs As String)

    Sub GetHotkey(ByRef pwHotkey As Short)

    Sub SetHotkey(ByVal wHotkey As Short)

    Sub GetShowCmd(ByRef piShowCmd As Integer)

    Sub SetShowCmd(ByVal iShowCmd As Integer)

    Sub GetIconLocation(<Out(), _
        MarshalAs(UnmanagedType.LPStr)> ByVal pszIconPath As StringBuilder, _
        ByVal cch As Integer, ByRef piIcon As Integer)

    Sub SetIconLocation(<MarshalAs(UnmanagedType.LPStr)> ByVal pszIconPath As _
            String, ByVal iIcon As Integer)

    Sub SetRelativePath(<MarshalAs(UnmanagedType.LPStr)> ByVal pszPathRel As _
                        String, ByVal dwReserved As Integer)

    Sub Resolve(ByVal hwnd As IntPtr, ByVal fFlags As Integer)
    Sub SetPath(<MarshalAs(UnmanagedType.LPStr)> ByVal pszFile As String)

End Interface

Public Class CLSID
    Public Data1 As Integer
    Public Data2 As Short
    Public Data3 As Short

    Public Data4() As Byte

    Public Sub New()
        ReDim Data4(8)
    End Sub
End Class

''' <summary>
''' Each file time is held as one 8-byte Long, and the two name fields are fixed inline character
''' arrays of MAX_PATH and 14, so that the sequential layout matches what GetPath writes.
''' </summary>
<StructLayout(LayoutKind.Sequential)> Public Structure WIN32_FIND_DATAA
    Dim dwFileAttributes As Integer
    Dim ftCreationTime As Long
    Dim ftLastAccessTime As Long
    Dim ftLastWriteTime As Long
    Dim nFileSizeHigh As Integer
    Dim nFileSizeLow As Integer
    Dim dwReserved0 As Integer
    Dim dwReserved1 As Integer

    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=MAX_PATH)> Dim cFileName As String

    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=14)> Dim cAlternate As String
End Structure

''' <summary>
''' The single COM object that every link operation on this instance reuses; its state from one call
''' stays until the next call overwrites it.
''' </summary>
Private link As IShellLinkA
''' <summary>
''' These builders are only created by a successful GetLinkInfo, so the string properties below need
''' that call to have run first.
''' </summary>
Private m_sExeName As StringBuilder
Private m_sExeArgs As StringBuilder
Private m_sWorkDir As StringBuilder
Private m_sDesc As StringBuilder
Private m_sIconFile As StringBuilder
Private m_lIconIdx As Integer
Private m_lShowCmd As Integer
Private m_iHotKey As Short

Public Sub New()
    Dim t As Type

    ' Creates the shell link coclass by its CLSID via late binding, then casts it to the interface
    ' declared above.
    t = Type.GetTypeFromCLSID(New System.Guid("00021401-0000-0000-C000-000000000046"))
    link = CType(Activator.CreateInstance(t), IShellLinkA)
End Sub

Public ReadOnly Property ExeName() As String
    Get
        Return m_sExeName.ToString()
    End Get
End Property

Public ReadOnly Property ExeArgs() As String
    Get
        Return m_sExeArgs.ToString()
    End Get
End Property

Public ReadOnly Property WorkingDir() As String
    Get
        Return m_sWorkDir.ToString()
    End Get
End Property

Public ReadOnly Property Description() As String
    Get
        Return m_sDesc.ToString()
    End Get
End Property

Public ReadOnly Property IconFile() As String
    Get
        Return m_sIconFile.ToString()
    End Get
End Property

Public ReadOnly Property IconIndex() As Integer
    Get
        Return m_lIconIdx
    End Get
End Property

Public ReadOnly Property ShowCommand() As Integer
    Get
        Return m_lShowCmd
    End Get
End Property

''' <summary>
''' Reverses MakeHotKey, taking the high byte of the last loaded hotkey as modifiers and the low
''' byte as the key; for 577 this gives modifier 2 and key 65.
''' </summary>
Public Sub GetHotKeyInfo(ByRef bModifier As Byte, ByRef bKey As Byte)
    bModifier = CType(m_iHotKey >> 8, Byte)
    bKey = CType(m_iHotKey And 255, Byte)
End Sub

''' <summary>
''' Puts the modifier flags in the high byte and the key in the low byte, e.g. CTRL (2) with key 65
''' gives (2 &lt;&lt; 8) Or 65 = 577; flags can combine, and even all four (15) give 3840, which
''' still fits a Short.
''' </summary>
Public Function MakeHotKey(ByVal eKeyMod As MODIFIER, ByVal bKey As Byte) _
    As Short
    Return CType(CInt(eKeyMod) << 8 Or bKey, Short)
End Function

''' <summary>
''' Returns Nothing when either shell call fails, since ReturnString is then never assigned.
''' </summary>
Public Function GetSystemFolderPath(ByVal hwnd As IntPtr, ByVal Id As Integer) As _
                                   String
    Dim ReturnString As String
    Dim IDL As Integer
    Dim sBuffer As New StringBuilder(MAX_PATH)
    If (SHGetSpecialFolderLocation(hwnd, Id, IDL) = 0) Then
        If (SHGetPathFromIDList(IDL, sBuffer) <> 0) Then
            ReturnString = sBuffer.ToString()
        End If
        ' The item list is allocated by the shell with the COM task allocator, so it is released
        ' here whether or not the path conversion worked.
        CoTaskMemFree(IDL)
    End If

    Return ReturnString

End Function

''' <summary>
''' Returns False without touching the COM object when the link path or target is empty, and also
''' when any COM call throws.
''' </summary>
Public Function CreateLink(ByRef sLinkDesc As String, ByRef sLinkFile As _
                           String, ByRef sExeFile As String, ByRef sWorkDir As String, _
                           ByRef sExeArgs As String, Optional ByVal IconIdx As Integer = 0, _
                           Optional ByVal iHotKey As Short = 0, Optional ByVal eShow As _
                           SHOW = SHOW.Minimized) As Boolean
    Dim ipf As IPersistFile

    Try

        If ((sLinkFile.Length = 0) Or (sExeFile.Length = 0)) Then
            Return False
        Else
            ' The cast queries the same COM object for IPersistFile, so the Save below writes the
            ' settings made through link.
            ipf = CType(link, IPersistFile)

            With link
                .SetPath(sExeFile)
                ' The icon always comes from the target executable itself, at the given index.
                .SetIconLocation(sExeFile, IconIdx)
                .SetShowCmd(CInt(eShow))
                .SetHotkey((iHotKey))
                .SetWorkingDirectory(sWorkDir)
                .SetArguments(sExeArgs)
                .SetDescription(sLinkDesc)
            End With

            link.Resolve(IntPtr.Zero, 4)

            ' Saves to sLinkFile; setting order above does not matter, but all settings must be
            ' made before this call to be written.
            ipf.Save(sLinkFile, 0)

            Return True
        End If
    Catch
        Return False
    End Try

End Function

''' <summary>
''' Returns True only after the file exists, loads, and every getter has run; any thrown exception
''' is swallowed.
''' </summary>
Public Function GetLinkInfo(ByVal sLinkFile As String) As Boolean
    Dim ipf As IPersistFile
    Dim FileData As New WIN32_FIND_DATAA


    Try
        If (sLinkFile.Length = 0) Then
            Return False
        Else

            If (IO.File.Exists(sLinkFile)) Then
                ipf = CType(link, IPersistFile)
                ' Loading replaces all settings in the shared object, and the getters below read
                ' from it.
                ipf.Load(sLinkFile, 0)

                With link
                    ' Each field gets a fresh buffer of MAX_PATH capacity, matching the cch
                    ' passed, so values from an earlier load are not mixed in.
                    m_sExeName = New StringBuilder(MAX_PATH)
                    .GetPath(m_sExeName, MAX_PATH, FileData, 0)

                    m_sWorkDir = New StringBuilder(MAX_PATH)
                    .GetWorkingDirectory(m_sWorkDir, MAX_PATH)

                    m_sExeArgs = New StringBuilder(MAX_PATH)
                    .GetArguments(m_sExeArgs, MAX_PATH)

                    m_sDesc = New StringBuilder(MAX_PATH)
                    .GetDescription(m_sDesc, MAX_PATH)

                    ' Hotkey, icon index and show command are written straight into their fields
                    ' through ByRef parameters.
                    .GetHotkey(m_iHotKey)

                    m_sIconFile = New StringBuilder(MAX_PATH)
                    .GetIconLocation(m_sIconFile, MAX_PATH, m_lIconIdx)

                    .GetShowCmd(m_lShowCmd)

                End With

                Return True
            End If
        End If

    Catch
    End Try

End Function

End Class
