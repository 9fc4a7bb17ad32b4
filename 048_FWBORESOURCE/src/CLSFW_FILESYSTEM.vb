' Missing own code of the product, written from its callers: the file-system helper that
' CLSFW_CONSTRUCTOR hands out. It gives files and folders located like CLSFW_FILE / CLSFW_FOLDER locate
' them (fixed, system, manual or given folders), opened or not, and copies, moves and deletes them;
' 138_SolraDex's InternalFileSystem is its caller.
Imports FWBO_RESOURCE.CLSFW_PUBLICENUM

<ComClass(CLSFW_FILESYSTEM.ClassId, CLSFW_FILESYSTEM.InterfaceId, CLSFW_FILESYSTEM.EventsId)>
Public Class CLSFW_FILESYSTEM
    Inherits CLSFW_BASE

    Public Const ClassId As String = "d60a18c4-529f-4e3b-a17d-4f8e0a2c3144"
    Public Const InterfaceId As String = "e71b29d5-63a0-4f4c-b28e-509f1b3d4255"
    Public Const EventsId As String = "f82c3ae6-74b1-405d-839f-61a02c4e5366"

    Public Sub New()
        MyBase.New()
    End Sub

    Friend Sub New(ByVal pRaiseException As Boolean)
        Me.New()
        Me.RaiseException = pRaiseException
    End Sub

#Region "Files"
    ''' <summary>A new file object of the kind (text, zip, xml or plain).</summary>
    Private Shared Function NewFile(ByVal FileType As EnumFileType) As CLSFW_FILE
        Select Case FileType
            Case EnumFileType.TEXT
                Return New CLSFW_TEXTFILE()
            Case EnumFileType.ZIP
                Return New CLSFW_ZIPFILE()
            Case EnumFileType.XML
                Return New CLSFW_XMLFILE()
            Case Else
                Return New CLSFW_FILE()
        End Select
    End Function

    ''' <summary>Opens the file as OpenFileMode says (CLOSEFILE: left closed); Nothing, and the status, when it fails.</summary>
    Private Function OpenFile(ByVal File As CLSFW_FILE, ByVal OpenFileMode As EnumOpenFileMode, ByVal CreateIfNotExists As Boolean, ByVal OverWrite As Boolean) As CLSFW_FILE
        If File.Status <> EnumStatusType.OK Then Return Failed(File)
        Select Case OpenFileMode
            Case EnumOpenFileMode.READ
                File.OpenForRead()
            Case EnumOpenFileMode.WRITE
                File.OpenForWrite(CreateIfNotExists, OverWrite)
            Case Else
                File.CreateIfNotExists = CreateIfNotExists
                File.OverWrite = OverWrite
        End Select
        If File.Status <> EnumStatusType.OK Then Return Failed(File)
        Return File
    End Function

    Private Function Failed(ByVal Resource As CLSFW_BASE) As CLSFW_FILE
        SetStatus(Resource.Status, Resource.StatusDescription)
        If RaiseException Then Throw New Exception(Resource.StatusDescription)
        Return Nothing
    End Function

    Public Function GetFileFromFixedFolder(ByVal FileType As EnumFileType, ByVal FixedFilePath As EnumFixedPath, ByVal FileName As String, Optional ByVal RelativePath As String = "", Optional ByVal OpenFileMode As EnumOpenFileMode = EnumOpenFileMode.READ) As CLSFW_FILE
        ResetStatus()
        Dim file As CLSFW_FILE = NewFile(FileType)
        file.InitializeFromFixedFolder(FixedFilePath, FileName, RelativePath, OpenFileMode)
        Return If(file.Status = EnumStatusType.OK, file, Failed(file))
    End Function

    Public Function OpenFileFromFixedFolder(ByVal FileType As EnumFileType, ByVal FixedFilePath As EnumFixedPath, ByVal FileName As String, ByVal OpenFileMode As EnumOpenFileMode, Optional ByVal RelativePath As String = "", Optional ByVal CreateIfNotExists As Boolean = False, Optional ByVal OverWrite As Boolean = False) As CLSFW_FILE
        Dim file As CLSFW_FILE = GetFileFromFixedFolder(FileType, FixedFilePath, FileName, RelativePath, OpenFileMode)
        Return If(file Is Nothing, Nothing, OpenFile(file, OpenFileMode, CreateIfNotExists, OverWrite))
    End Function

    Public Function GetFileFromSystemFolder(ByVal FileType As EnumFileType, ByVal SystemFilePath As EnumSystemPath, ByVal FileName As String, Optional ByVal RelativePath As String = "", Optional ByVal OpenFileMode As EnumOpenFileMode = EnumOpenFileMode.READ) As CLSFW_FILE
        ResetStatus()
        Dim file As CLSFW_FILE = NewFile(FileType)
        file.InitializeFromSystemFolder(SystemFilePath, FileName, RelativePath, OpenFileMode)
        Return If(file.Status = EnumStatusType.OK, file, Failed(file))
    End Function

    Public Function OpenFileFromSystemFolder(ByVal FileType As EnumFileType, ByVal SystemFilePath As EnumSystemPath, ByVal FileName As String, ByVal OpenFileMode As EnumOpenFileMode, Optional ByVal RelativePath As String = "", Optional ByVal CreateIfNotExists As Boolean = False, Optional ByVal OverWrite As Boolean = False) As CLSFW_FILE
        Dim file As CLSFW_FILE = GetFileFromSystemFolder(FileType, SystemFilePath, FileName, RelativePath, OpenFileMode)
        Return If(file Is Nothing, Nothing, OpenFile(file, OpenFileMode, CreateIfNotExists, OverWrite))
    End Function

    Public Function GetFileFromFolder(ByVal FileType As EnumFileType, ByVal Folder As CLSFW_FOLDER, ByVal FileName As String, Optional ByVal RelativePath As String = "", Optional ByVal OpenFileMode As EnumOpenFileMode = EnumOpenFileMode.READ) As CLSFW_FILE
        ResetStatus()
        Dim file As CLSFW_FILE = NewFile(FileType)
        file.InitializeFromFolder(Folder, FileName, RelativePath, OpenFileMode)
        Return If(file.Status = EnumStatusType.OK, file, Failed(file))
    End Function

    Public Function OpenFileFromFolder(ByVal FileType As EnumFileType, ByVal Folder As CLSFW_FOLDER, ByVal FileName As String, ByVal OpenFileMode As EnumOpenFileMode, Optional ByVal RelativePath As String = "", Optional ByVal CreateIfNotExists As Boolean = False, Optional ByVal OverWrite As Boolean = False) As CLSFW_FILE
        Dim file As CLSFW_FILE = GetFileFromFolder(FileType, Folder, FileName, RelativePath, OpenFileMode)
        Return If(file Is Nothing, Nothing, OpenFile(file, OpenFileMode, CreateIfNotExists, OverWrite))
    End Function

    ''' <summary>CompleteFileName is a full name on this machine, e.g. "D:\dati\a.txt".</summary>
    Public Function GetFileFromPath(ByVal FileType As EnumFileType, ByVal CompleteFileName As String, Optional ByVal RelativePath As String = "", Optional ByVal OpenFileMode As EnumOpenFileMode = EnumOpenFileMode.READ) As CLSFW_FILE
        ResetStatus()
        Dim file As CLSFW_FILE = NewFile(FileType)
        file.InitializeFromManualServerFolder(CompleteFileName, RelativePath, OpenFileMode)
        Return If(file.Status = EnumStatusType.OK, file, Failed(file))
    End Function

    Public Function OpenFileFromPath(ByVal FileType As EnumFileType, ByVal CompleteFileName As String, ByVal OpenFileMode As EnumOpenFileMode, Optional ByVal RelativePath As String = "", Optional ByVal CreateIfNotExists As Boolean = False, Optional ByVal OverWrite As Boolean = False) As CLSFW_FILE
        Dim file As CLSFW_FILE = GetFileFromPath(FileType, CompleteFileName, RelativePath, OpenFileMode)
        Return If(file Is Nothing, Nothing, OpenFile(file, OpenFileMode, CreateIfNotExists, OverWrite))
    End Function

    ''' <summary>The _ANSI variants give text files with the ANSI character set (used by the batches).</summary>
    Public Function OpenFileFromFixedFolder_ANSI(ByVal FixedFilePath As EnumFixedPath, ByVal FileName As String, ByVal OpenFileMode As EnumOpenFileMode, Optional ByVal RelativePath As String = "", Optional ByVal CreateIfNotExists As Boolean = False, Optional ByVal OverWrite As Boolean = False) As CLSFW_FILE
        Return Ansi(OpenFileFromFixedFolder(EnumFileType.TEXT, FixedFilePath, FileName, OpenFileMode, RelativePath, CreateIfNotExists, OverWrite))
    End Function

    Public Function OpenFileFromSystemFolder_ANSI(ByVal SystemFilePath As EnumSystemPath, ByVal FileName As String, ByVal OpenFileMode As EnumOpenFileMode, Optional ByVal RelativePath As String = "", Optional ByVal CreateIfNotExists As Boolean = False, Optional ByVal OverWrite As Boolean = False) As CLSFW_FILE
        Return Ansi(OpenFileFromSystemFolder(EnumFileType.TEXT, SystemFilePath, FileName, OpenFileMode, RelativePath, CreateIfNotExists, OverWrite))
    End Function

    Public Function OpenFileFromFolder_ANSI(ByVal Folder As CLSFW_FOLDER, ByVal FileName As String, ByVal OpenFileMode As EnumOpenFileMode, Optional ByVal RelativePath As String = "", Optional ByVal CreateIfNotExists As Boolean = False, Optional ByVal OverWrite As Boolean = False) As CLSFW_FILE
        Return Ansi(OpenFileFromFolder(EnumFileType.TEXT, Folder, FileName, OpenFileMode, RelativePath, CreateIfNotExists, OverWrite))
    End Function

    Public Function OpenFileFromPath_ANSI(ByVal CompleteFileName As String, ByVal OpenFileMode As EnumOpenFileMode, Optional ByVal RelativePath As String = "", Optional ByVal CreateIfNotExists As Boolean = False, Optional ByVal OverWrite As Boolean = False) As CLSFW_FILE
        Return Ansi(OpenFileFromPath(EnumFileType.TEXT, CompleteFileName, OpenFileMode, RelativePath, CreateIfNotExists, OverWrite))
    End Function

    Private Shared Function Ansi(ByVal File As CLSFW_FILE) As CLSFW_FILE
        If File IsNot Nothing Then CType(File, CLSFW_TEXTFILE).EncodingCharset = EncodingType.ANSI
        Return File
    End Function

    Public Function FileExistsFromFixedFolder(ByVal FixedFilePath As EnumFixedPath, ByVal FileName As String, Optional ByVal RelativePath As String = "") As Boolean
        Dim file As CLSFW_FILE = GetFileFromFixedFolder(EnumFileType.FILE, FixedFilePath, FileName, RelativePath)
        Return file IsNot Nothing AndAlso file.FileExists
    End Function

    Public Function FileExistsFromSystemFolder(ByVal SystemFilePath As EnumSystemPath, ByVal FileName As String, Optional ByVal RelativePath As String = "") As Boolean
        Dim file As CLSFW_FILE = GetFileFromSystemFolder(EnumFileType.FILE, SystemFilePath, FileName, RelativePath)
        Return file IsNot Nothing AndAlso file.FileExists
    End Function

    Public Function FileExistsFromFolder(ByVal Folder As CLSFW_FOLDER, ByVal FileName As String, Optional ByVal RelativePath As String = "") As Boolean
        Dim file As CLSFW_FILE = GetFileFromFolder(EnumFileType.FILE, Folder, FileName, RelativePath)
        Return file IsNot Nothing AndAlso file.FileExists
    End Function

    ''' <summary>
    ''' Copies Source onto Destination (replacing it when Destination.OverWrite is set). Silent: a
    ''' failure gives False and the status; otherwise it is thrown.
    ''' </summary>
    Public Function CopyFile(ByVal Source As CLSFW_FILE, ByVal Destination As CLSFW_FILE, Optional ByVal Silent As Boolean = True) As Boolean
        ResetStatus()
        Source.CopyTo(Destination, Destination.OverWrite)
        Return Completed(Source, Silent)
    End Function

    Public Function MoveFile(ByVal Source As CLSFW_FILE, ByVal Destination As CLSFW_FILE, Optional ByVal Silent As Boolean = True) As Boolean
        ResetStatus()
        Source.CopyTo(Destination, Destination.OverWrite)
        If Not Completed(Source, Silent) Then Return False
        Return DeleteFile(Source, Silent)
    End Function

    Public Function DeleteFile(ByVal File As CLSFW_FILE, Optional ByVal Silent As Boolean = True) As Boolean
        Try
            ResetStatus()
            If File.Position = EnumResourcePosition.CLIENT Then
                SetStatus(EnumStatusType.FUNZIONE_NON_SUPPORTATA_IN_MODALITA_CLIENT, Me.GetType().Name & " : DeleteFile : file sul client")
                Throw New Exception("CLSFW_FILESYSTEM: funzione non supportata in modalita' client")
            End If
            If Not IO.File.Exists(File.CompleteFileName) Then
                SetStatus(EnumStatusType.FILE_NON_TROVATO, Me.GetType().Name & " : DeleteFile : " & File.CompleteFileName)
                Throw New Exception("CLSFW_FILESYSTEM: file non trovato " & File.CompleteFileName)
            End If
            IO.File.Delete(File.CompleteFileName)
            Return True
        Catch ex As Exception
            If pStatus.code = EnumStatusType.OK Then SetStatus(EnumStatusType.FILE_NON_ELIMINABILE, Me.GetType().Name & " : DeleteFile : " & ex.Message)
            If Not Silent OrElse RaiseException Then Throw
            Return False
        End Try
    End Function

    Private Function Completed(ByVal Resource As CLSFW_BASE, ByVal Silent As Boolean) As Boolean
        If Resource.Status = EnumStatusType.OK Then Return True
        SetStatus(Resource.Status, Resource.StatusDescription)
        If Not Silent OrElse RaiseException Then Throw New Exception(Resource.StatusDescription)
        Return False
    End Function

    ''' <summary>A new file name, unique on this machine, with the extension (e.g. "FW3f2a....tmp").</summary>
    Public Function GetTempName(ByVal Extension As String) As String
        Dim ext As String = If(Extension, "").TrimStart("."c)
        Return "FW" & Guid.NewGuid().ToString("N") & If(ext = "", "", "." & ext)
    End Function

    Public Function GetUniqueName() As String
        Return Guid.NewGuid().ToString("N")
    End Function

    ''' <summary>A new empty file in the TEMP folder of the installation, with a temporary name.</summary>
    Public Function GenerateServerTemporaryFile(ByVal Extension As Object) As CLSFW_FILE
        Return TemporaryFile(EnumFileType.FILE, Extension)
    End Function

    Public Function GenerateServerTemporaryTxtFile(ByVal Extension As Object) As CLSFW_TEXTFILE
        Return CType(TemporaryFile(EnumFileType.TEXT, Extension), CLSFW_TEXTFILE)
    End Function

    Friend Function GenerateServerTemporaryZipFile() As CLSFW_ZIPFILE
        Return CType(TemporaryFile(EnumFileType.ZIP, "zip"), CLSFW_ZIPFILE)
    End Function

    Private Function TemporaryFile(ByVal FileType As EnumFileType, ByVal Extension As Object) As CLSFW_FILE
        Dim file As CLSFW_FILE = GetFileFromFixedFolder(FileType, EnumFixedPath.TEMP, GetTempName(If(Extension Is Nothing, "", Extension.ToString())))
        If file Is Nothing Then Return Nothing
        file.CreateWithOverWrite(False)
        Return If(file.Status = EnumStatusType.OK, file, Failed(file))
    End Function
#End Region

#Region "Folders"
    Public Function GetFolderFromFixedFolder(ByVal FixedFilePath As EnumFixedPath, Optional ByVal RelativePath As String = "") As CLSFW_FOLDER
        ResetStatus()
        Dim folder As New CLSFW_FOLDER()
        folder.InitializeFromFixedPath(FixedFilePath, RelativePath)
        Return CheckedFolder(folder)
    End Function

    Public Function GetFolderFromSystemFolder(ByVal SystemFilePath As EnumSystemPath, Optional ByVal RelativePath As String = "") As CLSFW_FOLDER
        ResetStatus()
        Dim folder As New CLSFW_FOLDER()
        folder.InitializeFromSystemPath(SystemFilePath, RelativePath)
        Return CheckedFolder(folder)
    End Function

    Public Function GetFolderFromFolder(ByVal Folder As CLSFW_FOLDER, Optional ByVal RelativePath As String = "") As CLSFW_FOLDER
        ResetStatus()
        Dim result As New CLSFW_FOLDER()
        result.Position = Folder.Position
        result.InitializeFromPath(Folder.Path, RelativePath)
        Return CheckedFolder(result)
    End Function

    Public Function GetFolderFromPath(ByVal CompletePath As String, Optional ByVal RelativePath As String = "") As CLSFW_FOLDER
        ResetStatus()
        Dim folder As New CLSFW_FOLDER()
        folder.Position = EnumResourcePosition.SERVER
        folder.InitializeFromPath(CompletePath, RelativePath)
        Return CheckedFolder(folder)
    End Function

    Private Function CheckedFolder(ByVal Folder As CLSFW_FOLDER) As CLSFW_FOLDER
        If Folder.Status = EnumStatusType.OK Then Return Folder
        SetStatus(Folder.Status, Folder.StatusDescription)
        If RaiseException Then Throw New Exception(Folder.StatusDescription)
        Return Nothing
    End Function

    Public Function FolderExistsFromFixedFolder(ByVal FixedFilePath As EnumFixedPath, Optional ByVal RelativePath As String = "") As Boolean
        Dim folder As CLSFW_FOLDER = GetFolderFromFixedFolder(FixedFilePath, RelativePath)
        Return folder IsNot Nothing AndAlso folder.FolderExists
    End Function

    Public Function FolderExistsFromSystemFolder(ByVal SystemFilePath As EnumSystemPath, Optional ByVal RelativePath As String = "") As Boolean
        Dim folder As CLSFW_FOLDER = GetFolderFromSystemFolder(SystemFilePath, RelativePath)
        Return folder IsNot Nothing AndAlso folder.FolderExists
    End Function

    Public Function FolderExistsFromFolder(ByVal Folder As CLSFW_FOLDER, Optional ByVal RelativePath As String = "") As Boolean
        Dim result As CLSFW_FOLDER = GetFolderFromFolder(Folder, RelativePath)
        Return result IsNot Nothing AndAlso result.FolderExists
    End Function

    ''' <summary>Creates FolderPath under the folder and gives it (Nothing, and the status, when it could not be created).</summary>
    Public Function CreateFolderFromFixedFolder(ByVal FixedFilePath As EnumFixedPath, ByVal FolderPath As String) As CLSFW_FOLDER
        Return Created(GetFolderFromFixedFolder(FixedFilePath, FolderPath))
    End Function

    Public Function CreateFolderFromSystemFolder(ByVal SystemFilePath As EnumSystemPath, ByVal FolderPath As String) As CLSFW_FOLDER
        Return Created(GetFolderFromSystemFolder(SystemFilePath, FolderPath))
    End Function

    Public Function CreateFolderFromFolder(ByVal Folder As CLSFW_FOLDER, ByVal FolderPath As String) As CLSFW_FOLDER
        Return Created(GetFolderFromFolder(Folder, FolderPath))
    End Function

    Public Function CreateFolderFromPath(ByVal CompletePath As String, ByVal FolderPath As String) As CLSFW_FOLDER
        Return Created(GetFolderFromPath(CompletePath, FolderPath))
    End Function

    Private Function Created(ByVal Folder As CLSFW_FOLDER) As CLSFW_FOLDER
        If Folder Is Nothing Then Return Nothing
        Folder.CreateRelativePath()
        Return CheckedFolder(Folder)
    End Function

    Public Function DeleteFolderFromFixedFolder(ByVal FixedFilePath As EnumFixedPath, ByVal FolderPath As String, Optional ByVal Recursive As Boolean = True) As Boolean
        Return Deleted(GetFolderFromFixedFolder(FixedFilePath, FolderPath), Recursive)
    End Function

    Public Function DeleteFolderFromSystemFolder(ByVal SystemFilePath As EnumSystemPath, ByVal FolderPath As String, Optional ByVal Recursive As Boolean = True) As Boolean
        Return Deleted(GetFolderFromSystemFolder(SystemFilePath, FolderPath), Recursive)
    End Function

    Public Function DeleteFolderFromFolder(ByVal Folder As CLSFW_FOLDER, ByVal FolderPath As String, Optional ByVal Recursive As Boolean = True) As Boolean
        Return Deleted(GetFolderFromFolder(Folder, FolderPath), Recursive)
    End Function

    Public Function DeleteFolderFromPath(ByVal CompletePath As String, ByVal FolderPath As String, Optional ByVal Recursive As Boolean = True) As Boolean
        Return Deleted(GetFolderFromPath(CompletePath, FolderPath), Recursive)
    End Function

    Private Function Deleted(ByVal Folder As CLSFW_FOLDER, ByVal Recursive As Boolean) As Boolean
        If Folder Is Nothing Then Return False
        If Folder.DeleteFolder(Recursive) Then Return True
        SetStatus(Folder.Status, Folder.StatusDescription)
        Return False
    End Function
#End Region

    ''' <summary>The name of the machine the files are on: the client's in web mode, this one's otherwise.</summary>
    Public Function GetHostName() As String
        If Not WebMode Then Return Environment.MachineName
        Try
            ConnectWebMode()
            Dim cmd As New CLSFW_JSONPARSER.CMD_WebSGDGetHostName(Handle, GetNewReqID())
            Return CLSFW_JSONPARSER.DeserializeResponseGetHostName(SendWebSGDCommand(cmd.GetSerializedObject(), False)).ret
        Finally
            DisconnectWebMode()
        End Try
    End Function

    Public Overrides ReadOnly Property Status() As EnumStatusType
        Get
            Return pStatus.code
        End Get
    End Property

    Public Overrides ReadOnly Property StatusDescription() As String
        Get
            Return pStatus.description
        End Get
    End Property

End Class
