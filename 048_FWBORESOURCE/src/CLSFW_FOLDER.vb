' Represents one folder as a resource that lives either on this machine (SERVER) or on a web
' client (CLIENT), where it is reached through JSON commands sent over a web-mode connection. One
' of the Initialize* methods must run first. Each one stores the base path in InitialPath and the
' relative part in pRelativePath, sets Root (exposed as Path) to their join, copies Root to
' TempRoot and clears FileInfo. Creating, deleting and listing then branch on Position: local work
' goes to System.IO, while client work opens a connection, sends a command and checks the returned
' status. Public methods record failures through SetStatus and rethrow only when RaiseException is
' set, but errors from GetFileInformation always propagate.
Imports System.Runtime.InteropServices
Imports NLog
Imports System.Text
Imports FWBO_RESOURCE.CLSFW_PUBLICENUM
Imports FWBO_RESOURCE.CLSFW_JSONPARSER

<ComClass(CLSFW_FOLDER.ClassId, CLSFW_FOLDER.InterfaceId, CLSFW_FOLDER.EventsId)>
Public Class CLSFW_FOLDER
    Inherits CLSFW_VIRTUALRESOURCE

    ''' <summary>
    ''' COM identifiers used by ComClass for the class, its interface and its events; COM clients
    ''' registered against them depend on these values staying the same.
    ''' </summary>
    Public Const ClassId As String = "c8a8fa2e-9df4-429c-866f-11408c5f0fd8"
    Public Const InterfaceId As String = "a852b7f8-36f9-43c2-82da-61870a64250c"
    Public Const EventsId As String = "b22ad9b0-8b67-4776-8b8b-66c48690d8cf"

    ''' <summary>
    ''' Relative part given to the last Initialize* call; RelativePath returns it and
    ''' CreateRelativePath creates it under InitialPath.
    ''' </summary>
    Private pRelativePath As String
    ''' <summary>
    ''' Only GetFileInformation sets this value, and IsPathValid reads it straight after calling
    ''' that method.
    ''' </summary>
    Private pIsPathValid As Boolean = True
    ''' <summary>
    ''' Base path without the relative part; CreateRelativePath passes it to CreateDir.
    ''' </summary>
    Private InitialPath As String
    ''' <summary>
    ''' Folder details rebuilt by GetFileInformation; the Initialize* methods clear it when Root
    ''' changes.
    ''' </summary>
    Protected FileInfo As CLSFW_FILEINFO


    ''' <summary>
    ''' kernel32 call behind ServerAbsoluteShortPath; it writes the 8.3 short form of longPath into
    ''' ShortPath, up to bufferSize characters.
    ''' </summary>
    Private Declare Unicode Function GetShortPathName Lib "kernel32.dll" Alias "GetShortPathNameW" (ByVal longPath As String, <MarshalAs(UnmanagedType.LPTStr)> ByVal ShortPath As System.Text.StringBuilder, <MarshalAs(UnmanagedType.U4)> ByVal bufferSize As Integer) As Integer

    ''' <summary>
    ''' Pass-through declared here so the member appears on this class's COM interface, which
    ''' ComClass builds from members declared in the class itself.
    ''' </summary>
    Public Overrides ReadOnly Property WebMode As Boolean
        Get
            Return MyBase.WebMode()
        End Get
    End Property
    ''' <summary>
    ''' TempRoot with a trailing backslash. The Initialize* methods set TempRoot equal to Root, so
    ''' this is the folder path ready for a file name to be appended.
    ''' </summary>
    Protected Friend ReadOnly Property WorkingPath As String
        Get
            Return TempRoot & "\"
        End Get
    End Property
    ''' <summary>
    ''' Queries the folder again on every read, because GetFileInformation replaces FileInfo each
    ''' time; any exception from it propagates whatever RaiseException says.
    ''' </summary>
    Public ReadOnly Property FolderExists As Boolean
        Get
            GetFileInformation()
            Return FileInfo.FileExists
        End Get
    End Property
    ''' <summary>
    ''' Marks the resource as a folder; Position is changed later by an Initialize* method or by the
    ''' Position setter.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.ResourceType = EnumResourceType.FOLDER
    End Sub
    ''' <summary>
    ''' Friend overload for library code that chooses whether public methods rethrow after recording
    ''' a status.
    ''' </summary>
    Friend Sub New(pRaiseException As Boolean)
        Me.New()
        Me.RaiseException = pRaiseException
    End Sub
    ''' <summary>
    ''' Releases FileInfo through Dispose(True) and skips finalization, following the standard
    ''' dispose pattern.
    ''' </summary>
    Public Overloads Sub Dispose()
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' For derived classes that fix the position at construction.
    ''' </summary>
    Protected Sub New(Position As CLSFW_PUBLICENUM.EnumResourcePosition)
        Me.New()
        Me.Position = Position
    End Sub
    ''' <summary>
    ''' Disposes the previous FileInfo before building a new one, so each call reflects the folder
    ''' as it is now. The path counts as valid when GetFullPath succeeds and the path is rooted:
    ''' "C:\Data" passes, while "Data\x" fails because it is not rooted. A path that GetFullPath
    ''' rejects is caught and marked invalid. If GetFolderInfo itself fails, the flag becomes False
    ''' and the error is rethrown.
    ''' </summary>
    Protected Friend Sub GetFileInformation()
        If FileInfo IsNot Nothing Then
            FileInfo.Dispose()
            FileInfo = Nothing
        End If
        FileInfo = New CLSFW_FILEINFO

        Try
            FileInfo.GetFolderInfo(Me)
            Try
                pIsPathValid = (System.IO.Path.GetFullPath(Path) <> "" AndAlso System.IO.Path.IsPathRooted(Path))
            Catch
                pIsPathValid = False
            End Try

        Catch ex As Exception
            pIsPathValid = False
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Joins the two parts with one backslash when neither side supplies one: ("C:\Data", "Out")
    ''' and ("C:\Data\", "Out") both give "C:\Data\Out". An empty or Nothing RelativePath returns
    ''' Path unchanged, because in VB Nothing compares equal to "".
    ''' </summary>
    Private Function AddRelativePath(Path As String, Optional RelativePath As String = "") As String
        Dim res As String
        res = Path
        If RelativePath <> "" Then
            If RelativePath.StartsWith("\") Or res.EndsWith("\") Then
                res = res & RelativePath
            Else
                res = res & "\" & RelativePath
            End If
        End If
        AddRelativePath = res
    End Function
    ''' <summary>
    ''' Creates the whole Root here. Directory.CreateDirectory also creates missing parents and does
    ''' nothing when the folder already exists. A failure records the status and raises a new
    ''' exception that carries only the fixed message.
    ''' </summary>
    Private Sub CreateLocalDir()
        Try
            IO.Directory.CreateDirectory(Me.Root)
        Catch ex As Exception
            SetStatus(EnumStatusType.IMPOSSIBILE_CREARE_CARTELLA, System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " : " & "Impossibile creare la cartella - " & ex.Message)
            Throw New Exception("CLSFW_FOLDER: Impossibile creare la cartella")
        End Try
    End Sub
    ''' <summary>
    ''' Creates the client folder one level at a time, with one connection and one CreateDir command
    ''' per segment of RelativePath. Path gets a trailing backslash before each segment and is
    ''' extended after each success: Path "C:\Data" with "a\b" sends "C:\Data\a" and then
    ''' "C:\Data\a\b". A response status other than 1 ends the loop; the catch disconnects, records
    ''' ERRORE_SCONOSCIUTO and rethrows, and any levels already created remain.
    ''' </summary>
    Private Sub CreateRemoteDir(Path As String, RelativePath As String)
        Dim res As CLSFW_JSONPARSER.WebSGDResponse
        Dim CMD As CLSFW_JSONPARSER.CMD_WebSGDCreateDir

        If Not Path.EndsWith("\") Then
            Path = Path & "\"
        End If

        For Each el In Split(RelativePath, "\")
            If Not Path.EndsWith("\") Then
                Path = Path & "\"
            End If
            Try
                ConnectWebMode()
                CMD = New CLSFW_JSONPARSER.CMD_WebSGDCreateDir(Handle, GetNewReqID, UnNormalizePath(Path & el, False))
                res = CLSFW_JSONPARSER.DeserializeResponse(SendWebSGDCommand(CMD.GetSerializedObject(), False))
                If res.status <> 1 Then
                    SetStatus(EnumStatusType.IMPOSSIBILE_CREARE_CARTELLA, System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " : " & "Impossibile creare la cartella")
                    Throw New Exception("CLSFW_FOLDER: Impossibile creare la cartella")
                End If
                DisconnectWebMode()
                Path = Path & el
            Catch ex As Exception
                DisconnectWebMode()
                SetStatus(EnumStatusType.ERRORE_SCONOSCIUTO, System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " : " & ex.Message)
                Throw ex
            End Try
        Next
    End Sub
    ''' <summary>
    ''' With Recursive False, Directory.Delete fails on a folder that still has content; any failure
    ''' becomes a status plus a generic exception.
    ''' </summary>
    Private Sub DeleteLocalFolder(Optional Recursive As Boolean = True)
        Try
            System.IO.Directory.Delete(Me.Root, Recursive)
        Catch ex As Exception
            SetStatus(EnumStatusType.IMPOSSIBILE_CANCELLARE_CARTELLA, System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " : " & "Impossibile cancellare la cartella - " & ex.Message)
            Throw New Exception("CLSFW_FOLDER: Impossibile cancellare la cartella")
        End Try
    End Sub
    ''' <summary>
    ''' Sends a DeleteDir command for Root in client form. The caller must already have opened the
    ''' web-mode connection, as DeleteFolder does. A response status other than 1 counts as failure.
    ''' </summary>
    Private Sub DeleteRemoteFolder(Optional Recursive As Boolean = True)
        Dim res As CLSFW_JSONPARSER.WebSGDResponse
        Dim CMD As CLSFW_JSONPARSER.CMD_WebSGDDeleteDir

        Try
            CMD = New CLSFW_JSONPARSER.CMD_WebSGDDeleteDir(Handle, GetNewReqID, UnNormalizePath(Root, False), Recursive)
            res = CLSFW_JSONPARSER.DeserializeResponse(SendWebSGDCommand(CMD.GetSerializedObject(), False))
            If res.status <> 1 Then
                SetStatus(EnumStatusType.IMPOSSIBILE_CANCELLARE_CARTELLA, System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " : " & "Impossibile cancellare la cartella")
                Throw New Exception("CLSFW_FOLDER: Impossibile cancellare la cartella")
            End If
        Catch ex As Exception
            SetStatus(EnumStatusType.ERRORE_SCONOSCIUTO, System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " : " & ex.Message)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The base comes from FindFixedFilePath, and the result is always a SERVER folder. InitialPath
    ''' keeps the base without RelativePath so that CreateRelativePath can build the missing levels.
    ''' TempRoot follows Root so that WorkingPath points into the folder.
    ''' </summary>
    Public Sub InitializeFromFixedPath(FixedFilePath As EnumFixedPath, Optional RelativePath As String = "")
        Try
            ResetStatus()
            pRelativePath = RelativePath

            InitialPath = FindFixedFilePath(FixedFilePath)
            SetRoot(AddRelativePath(FindFixedFilePath(FixedFilePath), RelativePath))
            TempRoot = Root
            Position = EnumResourcePosition.SERVER
            Visibility = ResourceVisibility.EVERYONE

            ' Drops the details of the previous path; the next FolderExists or IsPathValid
            ' rebuilds them.
            FileInfo = Nothing
        Catch ex As Exception
            SetStatus(EnumStatusType.ERRORE_SCONOSCIUTO, System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " : " & ex.Message)
            If Me.RaiseException Then Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Root is Path plus RelativePath. Position stays as the constructor set it: the client's in web
    ''' mode, as for a folder chosen in the client's dialog.
    ''' </summary>
    Public Sub InitializeFromPath(Path As String, Optional RelativePath As String = "")
        Try
            ResetStatus()
            pRelativePath = RelativePath
            ' Stored in normalized form; CreateDir turns it back with UnNormalizePath before
            ' sending client commands.
            InitialPath = NormalizePath(Path, False)
            SetRoot(AddRelativePath(InitialPath, RelativePath))
            TempRoot = Root
            Visibility = ResourceVisibility.EVERYONE
            FileInfo = Nothing
        Catch ex As Exception
            SetStatus(EnumStatusType.ERRORE_SCONOSCIUTO, System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " : " & ex.Message)
            If Me.RaiseException Then Throw ex
        End Try
    End Sub

    ''' <summary>Creates Path\RelativePath on this machine, or through the client agent for a CLIENT folder.</summary>
    Private Sub CreateDir(Path As String, RelativePath As String)
        ' The local branch ignores both arguments and creates Root, which the Initialize* methods
        ' built from the same two values.
        If Position = EnumResourcePosition.CLIENT Then
            CreateRemoteDir(UnNormalizePath(Path, False), RelativePath)
        Else
            CreateLocalDir()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the folder (with its content when Recursive), here or through the client agent. False and
    ''' the status when it could not be deleted; the error is thrown only when RaiseException is set.
    ''' </summary>
    Public Function DeleteFolder(Optional Recursive As Boolean = True) As Boolean
        Try
            ResetStatus()
            If Position = EnumResourcePosition.CLIENT Then
                ' Finally closes the connection whether the delete succeeds or throws; the outer
                ' catch then chooses between rethrowing and returning False.
                Try
                    ConnectWebMode()
                    DeleteRemoteFolder(Recursive)
                Finally
                    DisconnectWebMode()
                End Try
            Else
                DeleteLocalFolder(Recursive)
            End If
            Return True
        Catch ex As Exception
            If Me.RaiseException Then Throw ex
            Return False
        End Try
    End Function

    ''' <summary>User folders (temp, documents, desktop) of this machine, or of the client in web mode.</summary>
    Public Sub InitializeFromSystemPath(SystemFilePath As EnumSystemPath, Optional RelativePath As String = "")
        Try
            ResetStatus()
            pRelativePath = RelativePath
            ' Position is decided first, from WebMode: in web mode the user folder belongs to the
            ' client.
            Position = If(WebMode, EnumResourcePosition.CLIENT, EnumResourcePosition.SERVER)
            InitialPath = NormalizePath(FindSystemPath(SystemFilePath), False)
            SetRoot(AddRelativePath(InitialPath, RelativePath))
            TempRoot = Root
            Visibility = ResourceVisibility.EVERYONE
            FileInfo = Nothing
        Catch ex As Exception
            SetStatus(EnumStatusType.ERRORE_SCONOSCIUTO, System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " : " & ex.Message)
            If Me.RaiseException Then Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Names of the files of the folder on this machine that match SearchPattern (all when empty),
    ''' relative to the folder; an empty list for a folder that does not exist.
    ''' </summary>
    Public Function GetFileNames(Optional SearchPattern As String = "", Optional SearchOption As IO.SearchOption = IO.SearchOption.TopDirectoryOnly) As String()
        Return ListEntries(True, SearchPattern, SearchOption)
    End Function

    ''' <summary>
    ''' Works like GetFileNames but for subfolders; names are relative to this folder, so with
    ''' AllDirectories a nested folder comes back as "a\b".
    ''' </summary>
    Public Function GetSubFolderNames(Optional SearchPattern As String = "", Optional SearchOption As IO.SearchOption = IO.SearchOption.TopDirectoryOnly) As String()
        Return ListEntries(False, SearchPattern, SearchOption)
    End Function

    ''' <summary>
    ''' Counts every top-level file. After an error without RaiseException the count is 0, because
    ''' the list comes back empty.
    ''' </summary>
    Public Function FilesCount() As Integer
        Return GetFileNames().Length
    End Function

    ''' <summary>
    ''' Counts every top-level subfolder, with the same rule of 0 after an unraised error.
    ''' </summary>
    Public Function SubFoldersCount() As Integer
        Return GetSubFolderNames().Length
    End Function

    ''' <summary>
    ''' Shared by the file and subfolder listings and limited to local folders: a CLIENT folder
    ''' records FUNZIONE_NON_SUPPORTATA_IN_MODALITA_CLIENT and fails.
    ''' </summary>
    Private Function ListEntries(Files As Boolean, SearchPattern As String, SearchOption As IO.SearchOption) As String()
        Try
            ResetStatus()
            If Position = EnumResourcePosition.CLIENT Then
                SetStatus(EnumStatusType.FUNZIONE_NON_SUPPORTATA_IN_MODALITA_CLIENT, Me.GetType().Name & " : cartella sul client")
                Throw New Exception("CLSFW_FOLDER: funzione non supportata in modalita' client")
            End If
            If Not IO.Directory.Exists(Path) Then Return New String() {}
            Dim pattern As String = If(String.IsNullOrEmpty(SearchPattern), "*", SearchPattern)
            Dim entries As String() = If(Files, IO.Directory.GetFiles(Path, pattern, SearchOption), IO.Directory.GetDirectories(Path, pattern, SearchOption))
            ' Length of the folder's full path without a trailing separator, plus one for the
            ' separator. For "C:\Data" or "C:\Data\" this is 8, so "C:\Data\sub\f.txt" becomes
            ' "sub\f.txt". Each entry also goes through GetFullPath, so both sides are in the same
            ' form.
            Dim prefix As Integer = IO.Path.GetFullPath(Path).TrimEnd(IO.Path.DirectorySeparatorChar).Length + 1
            Dim names As New List(Of String)
            For Each entry As String In entries
                names.Add(IO.Path.GetFullPath(entry).Substring(prefix))
            Next
            ' The case-insensitive ordinal sort gives an order that does not depend on how the
            ' file system enumerates entries.
            names.Sort(StringComparer.OrdinalIgnoreCase)
            Return names.ToArray()
        Catch ex As Exception
            ' Keeps a status that is already recorded, such as the client-mode one, and adds a
            ' generic one only when none was set.
            If pStatus.code = EnumStatusType.OK Then SetStatus(EnumStatusType.ERRORE_SCONOSCIUTO, Me.GetType().Name & " : " & ex.Message)
            If Me.RaiseException Then Throw ex
            Return New String() {}
        End Try
    End Function

    ''' <summary>
    ''' The folder's full path, which is Root as set by the Initialize* methods.
    ''' </summary>
    Public ReadOnly Property Path As String
        Get
            Return Root
        End Get
    End Property
    ''' <summary>
    ''' Builds a fresh folder and copies the shared resource properties onto it. pRelativePath and
    ''' InitialPath are private to this class and are not set here, so the copy's RelativePath and
    ''' the base path used by CreateRelativePath do not carry over.
    ''' </summary>
    Public Overrides Function CopyObject() As CLSFW_VIRTUALRESOURCE
        Dim It As CLSFW_FOLDER
        ResetStatus()

        It = New CLSFW_FOLDER
        It.SetPropertyFromResource(Me)
        Return It
    End Function

    Public ReadOnly Property RelativePath As String
        Get
            Return pRelativePath
        End Get
    End Property
    ''' <summary>
    ''' Creates the folder named by the last initialization, including RelativePath, either locally
    ''' or on the client according to Position.
    ''' </summary>
    Public Sub CreateRelativePath()
        Try
            ResetStatus()
            Me.CreateDir(InitialPath, pRelativePath)
        Catch ex As Exception
            SetStatus(EnumStatusType.ERRORE_SCONOSCIUTO, System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " : " & ex.Message)
            If Me.RaiseException Then Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' FileInfo is released only on an explicit dispose while the disposed flag is still False;
    ''' MyBase.Dispose runs in every case.
    ''' </summary>
    Protected Overrides Sub Dispose(disp As Boolean)
        If disposed = False Then
            If disp Then
                If Me.FileInfo IsNot Nothing Then Me.FileInfo.Dispose()
                Me.FileInfo = Nothing
            End If
        End If

        'dipose all base (virtualresource) 
        MyBase.Dispose(disp)
    End Sub
    ''' <summary>
    ''' ServerFilePath is a number resolved by FindServerPath; the result is always a SERVER folder.
    ''' </summary>
    Public Sub InitializeFromServerPath(ServerFilePath As Integer, Optional RelativePath As String = "")
        Try
            ResetStatus()
            pRelativePath = RelativePath

            InitialPath = FindServerPath(ServerFilePath)
            SetRoot(AddRelativePath(InitialPath, pRelativePath))
            Position = EnumResourcePosition.SERVER
            TempRoot = Root
            Visibility = ResourceVisibility.EVERYONE


            FileInfo = Nothing
        Catch ex As Exception
            SetStatus(EnumStatusType.ERRORE_SCONOSCIUTO, System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " : " & ex.Message)
            If Me.RaiseException Then Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns Path in the 8.3 short form that GetShortPathName writes into a 255-character buffer.
    ''' </summary>
    Public Overridable ReadOnly Property ServerAbsoluteShortPath As String
        Get
            Dim sb = New StringBuilder(255)
            Try
                GetShortPathName(Me.Path, sb, 255)
            Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
                ' No kernel32 (not Windows): paths there have no short form.
                sb.Append(Me.Path)
            End Try
            ServerAbsoluteShortPath = sb.ToString()
        End Get
    End Property
    ''' <summary>
    ''' Pass-through, like the other overrides further down, declared so that the member appears on
    ''' the COM interface.
    ''' </summary>
    Public Overrides Property Position As EnumResourcePosition
        Get
            Return MyBase.Position
        End Get
        Set(value As EnumResourcePosition)
            MyBase.Position = value
        End Set
    End Property
    ''' <summary>
    ''' Last segment of Root: "C:\Data\Out" gives "Out", while a Root that ends in a backslash gives
    ''' an empty string.
    ''' </summary>
    Public ReadOnly Property FolderName As String
        Get
            Return System.IO.Path.GetFileName(Root)
        End Get
    End Property
    ''' <summary>
    ''' The argument becomes the base path. The relative part appended is whatever pRelativePath
    ''' holds from an earlier initialization, which is none on a new object. The result is a SERVER
    ''' folder.
    ''' </summary>
    Public Sub InitializeFromManualServerPath(Optional RelativePath As String = "")
        Try
            ResetStatus()
            InitialPath = RelativePath
            SetRoot(AddRelativePath(InitialPath, pRelativePath))
            Position = EnumResourcePosition.SERVER
            TempRoot = Root
            Visibility = ResourceVisibility.EVERYONE

            FileInfo = Nothing
        Catch ex As Exception
            SetStatus(EnumStatusType.ERRORE_SCONOSCIUTO, System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " : " & ex.Message)
            If Me.RaiseException Then Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Evaluated again on every read through GetFileInformation, whose exceptions propagate
    ''' whatever RaiseException says.
    ''' </summary>
    Public Overridable ReadOnly Property IsPathValid As Boolean
        Get
            GetFileInformation()
            IsPathValid = pIsPathValid
        End Get
    End Property
    Public Overrides Function IsClientResourceUsable() As Boolean 'as interfaced
        IsClientResourceUsable = MyBase.IsClientResourceUsable
    End Function
    ''' <summary>
    ''' Code and description of the status last recorded by SetStatus or cleared by ResetStatus.
    ''' </summary>
    Public Overrides ReadOnly Property Status As EnumStatusType
        Get
            Return pStatus.code
        End Get
    End Property
    Public Overrides ReadOnly Property StatusDescription As String
        Get
            Return pStatus.description
        End Get
    End Property
    Public Overrides Function EditPathToString(EditPathFormat As String) As String
        EditPathToString = MyBase.EditPathToString(EditPathFormat)
    End Function
    Public Overrides Property DefaultEditPathPosition As EnumResourcePosition
        Get
            Return MyBase.DefaultEditPathPosition
        End Get
        Set(value As EnumResourcePosition)
            MyBase.DefaultEditPathPosition = value
        End Set
    End Property
    Public Overrides ReadOnly Property CloudMode As Boolean
        Get
            Return MyBase.CloudMode
        End Get
    End Property
End Class
