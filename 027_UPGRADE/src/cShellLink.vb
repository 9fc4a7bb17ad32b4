' Creates Windows shortcut files and reads them back through a COM shell-link object, and looks up
' special folder paths through Shell32. The constructor creates one COM object that CreateLink and
' GetLinkInfo both reuse; the object is also cast to IPersistFile to save or load the file itself.
' GetLinkInfo copies a loaded link's fields into private buffers, which the read-only properties
' then expose, so those properties are only usable after a successful GetLinkInfo call. Both link
' methods catch every exception and report failure by returning False.
Option Strict Off
Option Explicit On


Public Class cShellLink

  ' ** Required PInvoke Declarations **
  Private Declare Function SHGetSpecialFolderLocation Lib "Shell32" (ByVal hwndOwner As IntPtr, ByVal nFolder As Integer, ByRef ppidl As Integer) As Integer
  ''' <summary>
  ''' The ANSI variant writes the path into szPath, so the caller must give it a capacity of at
  ''' least MAX_PATH characters.
  ''' </summary>
  Private Declare Function SHGetPathFromIDList Lib "Shell32" Alias "SHGetPathFromIDListA" (ByVal pidl As Integer, ByVal szPath As System.Text.StringBuilder) As Integer
  ''' <summary>
  ''' Frees the item ID list that SHGetSpecialFolderLocation allocated.
  ''' </summary>
  Private Declare Sub CoTaskMemFree Lib "ole32" (ByVal hMem As Integer)

  Private Const MAX_PATH As Integer = 260

  ''' <summary>
  ''' Flag values that can be combined with Or; MakeHotKey puts them in the high byte of the hotkey,
  ''' so CTRL Or ALT gives 6.
  ''' </summary>
  Enum MODIFIER
    NONE = 0
    SHIFT = &H1
    CTRL = &H2
    ALT = &H4
    EXT = &H8
  End Enum

  ''' <summary>
  ''' Passed unchanged to SetShowCmd; CreateLink uses Minimized when the caller gives no value.
  ''' </summary>
  Enum SHOW

    'Maximized and active.
    Maximized = 3

    'Normal state and active.
    Normal = 5

    'Minimized but active.
    Minimized = 7

  End Enum

  ''' <summary>
  ''' Must match the native layout byte for byte; each FILETIME is held as one 8-byte Long, and Pack
  ''' 4 keeps the first Long at offset 4, right after dwFileAttributes, with no padding.
  ''' </summary>
  <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential, CharSet:=Runtime.InteropServices.CharSet.Ansi, Pack:=4)> Public Structure WIN32_FIND_DATAA
    Dim dwFileAttributes As Integer
    Dim ftCreationTime As Long
    Dim ftLastAccessTime As Long
    Dim ftLastWriteTime As Long
    Dim nFileSizeHigh As Integer
    Dim nFileSizeLow As Integer
    Dim dwReserved0 As Integer
    Dim dwReserved1 As Integer
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=MAX_PATH)> Public cFileName As String
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=14)> Public cAlternate As String
  End Structure

  ''' <summary>
  ''' COM calls these methods by their slot in the vtable, so the declaration order must not change.
  ''' </summary>
  <Runtime.InteropServices.ComImport()>
  <Runtime.InteropServices.InterfaceType(Runtime.InteropServices.ComInterfaceType.InterfaceIsIUnknown)>
  <Runtime.InteropServices.Guid("000214EE-0000-0000-C000-000000000046")>
  Private Interface IShellLinkA
    Sub GetPath(<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr), Runtime.InteropServices.Out()> ByVal pszFile As System.Text.StringBuilder, ByVal cch As Integer, ByRef pfd As WIN32_FIND_DATAA, ByVal fFlags As Integer)
    Sub GetIDList(ByRef ppidl As Integer)
    Sub SetIDList(ByVal pidl As Integer)
    Sub GetDescription(<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr), Runtime.InteropServices.Out()> ByVal pszName As System.Text.StringBuilder, ByVal cch As Integer)
    Sub SetDescription(<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal pszName As String)
    Sub GetWorkingDirectory(<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr), Runtime.InteropServices.Out()> ByVal pszDir As System.Text.StringBuilder, ByVal cch As Integer)
    Sub SetWorkingDirectory(<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal pszDir As String)
    Sub GetArguments(<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr), Runtime.InteropServices.Out()> ByVal pszArgs As System.Text.StringBuilder, ByVal cch As Integer)
    Sub SetArguments(<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal pszArgs As String)
    Sub GetHotkey(ByRef pwHotkey As Short)
    Sub SetHotkey(ByVal wHotkey As Short)
    Sub GetShowCmd(ByRef piShowCmd As Integer)
    Sub SetShowCmd(ByVal iShowCmd As Integer)
    Sub GetIconLocation(<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr), Runtime.InteropServices.Out()> ByVal pszIconPath As System.Text.StringBuilder, ByVal cch As Integer, ByRef piIcon As Integer)
    Sub SetIconLocation(<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal pszIconPath As String, ByVal iIcon As Integer)
    Sub SetRelativePath(<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal pszPathRel As String, ByVal dwReserved As Integer)
    Sub Resolve(ByVal hwnd As IntPtr, ByVal fFlags As Integer)
    Sub SetPath(<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal pszFile As String)
  End Interface

  ''' <summary>
  ''' Taken from the same COM object by a cast, which performs a QueryInterface; the method order
  ''' must also follow the vtable.
  ''' </summary>
  <Runtime.InteropServices.ComImport(), Runtime.InteropServices.InterfaceType(Runtime.InteropServices.ComInterfaceType.InterfaceIsIUnknown), Runtime.InteropServices.Guid("0000010b-0000-0000-C000-000000000046")> Private Interface IPersistFile
    Sub GetClassID(ByRef pClassID As CLSID)
    Sub IsDirty()
    Sub Load(<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> ByVal pszFileName As String, ByVal dwMode As Integer)
    Sub Save(<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> ByVal pszFileName As String, ByVal fRemember As Integer)
    Sub SaveCompleted(<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr)> ByVal pszFileName As String)
    Sub GetCurFile(<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.BStr), Runtime.InteropServices.Out()> ByRef ppszFileName As String)
  End Interface

  'A class representing the CLSID structure.
  Public Class CLSID
    Public Data1 As Integer
    Public Data2 As Short
    Public Data3 As Short
    Public Data4(8) As Byte
  End Class


#Region "Private Class Variables"
  ''' <summary>
  ''' The single shell-link object for this instance; each CreateLink or GetLinkInfo call overwrites
  ''' whatever the previous call set on it.
  ''' </summary>
  Private link As IShellLinkA
  ''' <summary>
  ''' These buffers stay Nothing until GetLinkInfo reaches them, and the property getters call
  ''' ToString on them, so reading a property earlier throws.
  ''' </summary>
  Private m_sExeName As System.Text.StringBuilder
  Private m_sExeArgs As System.Text.StringBuilder
  Private m_sWorkDir As System.Text.StringBuilder
  Private m_sDesc As System.Text.StringBuilder
  Private m_sIconFile As System.Text.StringBuilder
  Private m_lIconIdx As Integer
  Private m_lShowCmd As Integer
  ''' <summary>
  ''' Packed hotkey with the virtual key in the low byte and the MODIFIER flags in the high byte.
  ''' </summary>
  Private m_iHotKey As Short
#End Region

#Region "Public Properties"
  ReadOnly Property ExeName As String
    Get
      Return m_sExeName.ToString
    End Get
  End Property

  ReadOnly Property ExeArgs As String
    Get
      Return m_sExeArgs.ToString
    End Get
  End Property

  ReadOnly Property WorkingDir As String
    Get
      Return m_sWorkDir.ToString
    End Get
  End Property
  ReadOnly Property Description As String
    Get
      Return m_sDesc.ToString
    End Get
  End Property
  ReadOnly Property IconFile As String
    Get
      Return m_sIconFile.ToString
    End Get
  End Property
  ReadOnly Property IconIndex As Integer
    Get
      Return m_lIconIdx
    End Get
  End Property
  ReadOnly Property ShowCommand As Integer
    Get
      Return m_lShowCmd
    End Get
  End Property
  Public Sub GetHotKeyInfo(ByRef bModifier As Byte, ByRef bKey As Byte)
    ' For &H641 this gives bModifier 6 (CTRL and ALT) and bKey &H41.
    bModifier = CType(m_iHotKey >> 8, Byte)
    bKey = CType(m_iHotKey And &HFF, Byte)
  End Sub
  Public Function MakeHotKey(ByVal eKeyMod As MODIFIER, ByVal bKey As Byte) As Short
    ' For example, MakeHotKey(MODIFIER.CTRL, &H41) gives (2 << 8) Or &H41 = &H241, which is 577.
    Return CType((CInt(eKeyMod) << 8) Or bKey, Short)
  End Function
#End Region

  ''' <summary>
  ''' Creates the COM class for this CLSID and casts it to IShellLinkA; if that interface is not
  ''' supported, the cast throws.
  ''' </summary>
  Sub New()
    Dim t_type As System.Type
    Dim linkClsid As New System.Guid("00021401-0000-0000-C000-000000000046")
    t_type = Type.GetTypeFromCLSID(linkClsid)
    link = CType(Activator.CreateInstance(t_type), IShellLinkA)
  End Sub
  ''' <summary>
  ''' Returns Nothing if either the folder lookup or the path conversion fails, because t_s is never
  ''' assigned in that case.
  ''' </summary>
  Public Function GetSystemFolderPath(ByVal hwnd As IntPtr, ByVal Id As Integer) As String
    Dim t_s As String
    Dim pidl As Integer
    Dim sPath As New System.Text.StringBuilder(MAX_PATH)

    ' A return of 0 means success; pidl is only freed on this branch, where it was actually
    ' allocated.
    If SHGetSpecialFolderLocation(hwnd, Id, pidl) = 0& Then
      ' A folder with no file-system path returns 0 here, which leaves the result Nothing.
      If SHGetPathFromIDList(pidl, sPath) <> 0& Then
        t_s = sPath.ToString
      End If
      CoTaskMemFree(pidl)
    End If
    GetSystemFolderPath = t_s
  End Function
  ''' <summary>
  ''' Returns False if the link path or target path is empty, or if any COM call throws; the icon is
  ''' always taken from the target executable at IconIdx. The ByRef arguments are never changed.
  ''' </summary>
  Public Function CreateLink(ByRef sLinkDesc As String, _
                    ByRef sLinkFile As String, _
                    ByRef sExeFile As String, _
                    ByRef sWorkDir As String, _
                    ByRef sExeArgs As String, _
                    Optional ByVal IconIdx As Integer = 0,
                    Optional ByVal iHotKey As Short = 0,
                    Optional ByVal eShow As SHOW = SHOW.Minimized
                    ) As Boolean

    Try

      ' Or does not short-circuit, so both lengths are evaluated; a Nothing argument throws here,
      ' and the Catch turns that into False.
      If sLinkFile.Length = 0 Or sExeFile.Length = 0 Then Exit Try

      ' Get a pointer to the IPersistFile interface.
      Dim ipf As IPersistFile = CType(link, IPersistFile)

      ' Set the path to the shortcut target
      With link
        .SetPath(sExeFile)
        .SetIconLocation(sExeFile, IconIdx)
        ' The enum is passed as its underlying integer, for example 7 for Minimized.
        .SetShowCmd(eShow)
        .SetHotkey(iHotKey)
        .SetWorkingDirectory(sWorkDir)
        .SetArguments(sExeArgs)
        .SetDescription(sLinkDesc)
      End With

      ' Resolve the link by calling the Resolve interface function.
      With link
        ' Resolve is called with no owner window, and it must finish before Save writes the file.
        .Resolve(IntPtr.Zero, 4)
        ' With fRemember set to 0, the object does not take sLinkFile as its current file.
        ipf.Save(sLinkFile, 0)
      End With

      'All done.
      Return True
    Catch

    End Try

  End Function

  ''' <summary>
  ''' Returns True only if the file exists and every load and read succeeds; if a later call throws,
  ''' the fields read before it keep their new values.
  ''' </summary>
  Public Function GetLinkInfo(ByVal sLinkFile As String) As Boolean

    Try

      ' This local Short constant hides the class constant of the same value and caps each buffer
      ' and each cch at 260 characters.
      Const MAX_PATH As Short = 260

      If sLinkFile.Length = 0 Then Exit Try
      If System.IO.File.Exists(sLinkFile) Then

        ' Get a pointer to the IPersistFile interface.
        Dim ipf As IPersistFile = CType(link, IPersistFile)

        ' Load shortcut file
        ipf.Load(sLinkFile, 0)

        With link

          Dim WFD As WIN32_FIND_DATAA

          ' A fresh buffer on every call, so text from an earlier link cannot remain in it.
          m_sExeName = New System.Text.StringBuilder(MAX_PATH)
          .GetPath(m_sExeName, MAX_PATH, WFD, 0)

          m_sWorkDir = New System.Text.StringBuilder(MAX_PATH)
          .GetWorkingDirectory(m_sWorkDir, MAX_PATH)

          m_sExeArgs = New System.Text.StringBuilder(MAX_PATH)
          .GetArguments(m_sExeArgs, MAX_PATH)

          m_sDesc = New System.Text.StringBuilder(MAX_PATH)
          .GetDescription(m_sDesc, MAX_PATH)

          ' The hotkey, show command and icon index are written straight into their fields through
          ' ByRef arguments.
          .GetHotkey(m_iHotKey)

          m_sIconFile = New System.Text.StringBuilder(MAX_PATH)
          .GetIconLocation(m_sIconFile, MAX_PATH, m_lIconIdx)

          .GetShowCmd(m_lShowCmd)

        End With
        ' A missing file skips this line and falls through, so the function returns False.
        Return True
      End If


    Catch


    End Try

  End Function

End Class
