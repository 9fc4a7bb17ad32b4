' Missing own code of the product, written from its callers (this part, 119, 120, 138, 162): one file,
' located by a fixed, system, server or manual folder plus a relative path. SERVER files are handled on
' this machine; a copy from a SERVER file to a CLIENT file goes to the client agent in blocks (commands
' fs_s2c_open and fs_s2c_block).
Imports System.IO
Imports System.Reflection
Imports FWBO_RESOURCE.CLSFW_PUBLICENUM

<ComClass(CLSFW_FILE.ClassId, CLSFW_FILE.InterfaceId, CLSFW_FILE.EventsId)>
Public Class CLSFW_FILE
    Inherits CLSFW_VIRTUALRESOURCE
    Implements IDisposable

    Public Const ClassId As String = "6d2b8f41-0c7e-4a93-b5d1-2f6e9a0c3d44"
    Public Const InterfaceId As String = "9e4a1d72-3b58-4f06-8c2e-7d1f5b6a0e55"
    Public Const EventsId As String = "c1f7e3a9-5d24-4b8e-9a06-4e2d8b7f1c66"

    ''' <summary>Bytes per block of a copy to the client agent.</summary>
    Private Const BlockSize As Integer = 65536

    Private pFileName As String = ""
    Private pRelativePath As String = ""
    Private pOpenFileMode As EnumOpenFileMode = EnumOpenFileMode.READ
    Private pOverWrite As Boolean = False
    Private pCreateIfNotExists As Boolean = False
    Protected pFileType As EnumFileType = EnumFileType.FILE
    Private FileInfo As CLSFW_FILEINFO

    Public Sub New()
        MyBase.New()
        Me.ResourceType = EnumResourceType.FILE
    End Sub

    Friend Sub New(ByVal pRaiseException As Boolean)
        Me.New()
        Me.RaiseException = pRaiseException
    End Sub

#Region "Properties"
    Public ReadOnly Property FileName() As String
        Get
            Return pFileName
        End Get
    End Property

    Public ReadOnly Property FileExtension() As String
        Get
            Return GetExtension(pFileName)
        End Get
    End Property

    Public ReadOnly Property RelativePath() As String
        Get
            Return pRelativePath
        End Get
    End Property

    Public ReadOnly Property FileType() As EnumFileType
        Get
            Return pFileType
        End Get
    End Property

    Public Property OpenFileMode() As EnumOpenFileMode
        Get
            Return pOpenFileMode
        End Get
        Set(ByVal value As EnumOpenFileMode)
            pOpenFileMode = value
        End Set
    End Property

    Public Property OverWrite() As Boolean
        Get
            Return pOverWrite
        End Get
        Set(ByVal value As Boolean)
            pOverWrite = value
        End Set
    End Property

    Public Property CreateIfNotExists() As Boolean
        Get
            Return pCreateIfNotExists
        End Get
        Set(ByVal value As Boolean)
            pCreateIfNotExists = value
        End Set
    End Property

    ''' <summary>The folder of the file, e.g. "C:\TMS\Userfile\Temp".</summary>
    Public ReadOnly Property WorkingFolder() As String
        Get
            Return Root
        End Get
    End Property

    ''' <summary>Folder and name, e.g. "C:\TMS\Userfile\Temp\a.txt".</summary>
    Public ReadOnly Property CompleteFileName() As String
        Get
            Return IO.Path.Combine(Root, pFileName)
        End Get
    End Property

    ''' <summary>The complete name on this machine; "" for a file that lives on the client.</summary>
    Public ReadOnly Property ServerAbsolutePath() As String
        Get
            Return If(Position = EnumResourcePosition.SERVER, CompleteFileName, "")
        End Get
    End Property

    Public ReadOnly Property Folder() As CLSFW_FOLDER
        Get
            Dim f As New CLSFW_FOLDER()
            f.InitializeFromPath(Root)
            f.Position = Position
            Return f
        End Get
    End Property

    Public ReadOnly Property FileExists() As Boolean
        Get
            ReadFileInformation()
            Return FileInfo.FileExists
        End Get
    End Property

    Public ReadOnly Property FileSize() As Long
        Get
            ReadFileInformation()
            Return FileInfo.FileSize
        End Get
    End Property

    Public ReadOnly Property FileDateTime() As DateTime
        Get
            ReadFileInformation()
            Return FileInfo.FileDateTime
        End Get
    End Property
#End Region

#Region "Initialize"
    ''' <summary>Root is Path plus RelativePath; Position is left as it is.</summary>
    Public Sub InitializeFromPath(ByVal Path As String, ByVal FileName As String, Optional ByVal RelativePath As String = "", Optional ByVal OpenFileMode As EnumOpenFileMode = EnumOpenFileMode.READ)
        Try
            ResetStatus()
            SetLocation(Path, FileName, RelativePath, OpenFileMode)
        Catch ex As Exception
            Fail(ex)
        End Try
    End Sub

    Public Sub InitializeFromFixedFolder(ByVal FixedFilePath As EnumFixedPath, ByVal FileName As String, Optional ByVal RelativePath As String = "", Optional ByVal OpenFileMode As EnumOpenFileMode = EnumOpenFileMode.READ)
        Try
            ResetStatus()
            Position = EnumResourcePosition.SERVER
            SetLocation(FindFixedFilePath(FixedFilePath), FileName, RelativePath, OpenFileMode)
        Catch ex As Exception
            Fail(ex)
        End Try
    End Sub

    ''' <summary>User folders are the client's in web mode, this machine's otherwise.</summary>
    Public Sub InitializeFromSystemFolder(ByVal SystemFilePath As EnumSystemPath, ByVal FileName As String, Optional ByVal RelativePath As String = "", Optional ByVal OpenFileMode As EnumOpenFileMode = EnumOpenFileMode.READ)
        Try
            ResetStatus()
            Position = If(WebMode, EnumResourcePosition.CLIENT, EnumResourcePosition.SERVER)
            SetLocation(NormalizePath(FindSystemPath(SystemFilePath)), FileName, RelativePath, OpenFileMode)
        Catch ex As Exception
            Fail(ex)
        End Try
    End Sub

    Public Sub InitializeFromServerFolder(ByVal ServerFilePath As Integer, ByVal FileName As String, Optional ByVal RelativePath As String = "", Optional ByVal OpenFileMode As EnumOpenFileMode = EnumOpenFileMode.READ)
        Try
            ResetStatus()
            Position = EnumResourcePosition.SERVER
            SetLocation(FindServerPath(ServerFilePath), FileName, RelativePath, OpenFileMode)
        Catch ex As Exception
            Fail(ex)
        End Try
    End Sub

    ''' <summary>CompleteFileName is a full name on this machine, e.g. "D:\dati\a.txt".</summary>
    Public Sub InitializeFromManualServerFolder(ByVal CompleteFileName As String, Optional ByVal RelativePath As String = "", Optional ByVal OpenFileMode As EnumOpenFileMode = EnumOpenFileMode.READ)
        Try
            ResetStatus()
            Position = EnumResourcePosition.SERVER
            SetLocation(GetPath(CompleteFileName, False), GetFileName(CompleteFileName), RelativePath, OpenFileMode)
        Catch ex As Exception
            Fail(ex)
        End Try
    End Sub

    Public Sub InitializeFromFolder(ByVal Folder As CLSFW_FOLDER, ByVal FileName As String, Optional ByVal RelativePath As String = "", Optional ByVal OpenFileMode As EnumOpenFileMode = EnumOpenFileMode.READ)
        Try
            ResetStatus()
            Position = Folder.Position
            SetLocation(Folder.Path, FileName, RelativePath, OpenFileMode)
        Catch ex As Exception
            Fail(ex)
        End Try
    End Sub

    Private Sub SetLocation(ByVal Path As String, ByVal FileName As String, ByVal RelativePath As String, ByVal OpenFileMode As EnumOpenFileMode)
        Dim folder As String = If(Path, "").TrimEnd("\"c)
        If RelativePath <> "" Then folder = folder & "\" & RelativePath.Trim("\"c)
        SetRoot(folder)
        TempRoot = folder
        pFileName = FileName
        pRelativePath = RelativePath
        pOpenFileMode = OpenFileMode
        FileInfo = Nothing
    End Sub
#End Region

#Region "Operations"
    ''' <summary>Creates the file (and its folder) empty; an existing file is emptied only when OverWrite is set.</summary>
    Public Sub Create()
        CreateWithOverWrite(pOverWrite)
    End Sub

    Public Sub CreateWithOverWrite(ByVal OverWrite As Boolean)
        Try
            ResetStatus()
            If Position = EnumResourcePosition.CLIENT Then
                SetStatus(EnumStatusType.FUNZIONE_NON_SUPPORTATA_IN_MODALITA_CLIENT, MethodBase.GetCurrentMethod.DeclaringType.Name & " : " & MethodBase.GetCurrentMethod.Name & " : file sul client")
                Throw New Exception("CLSFW_FILE: funzione non supportata in modalita' client")
            End If
            If File.Exists(CompleteFileName) AndAlso Not OverWrite Then Return
            Directory.CreateDirectory(Root)
            File.WriteAllBytes(CompleteFileName, New Byte() {})
        Catch ex As Exception
            Fail(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies this file onto Destination: on this machine, or to the client agent when Destination is a
    ''' CLIENT file. An existing destination is replaced only with OverWrite; otherwise the status is
    ''' IMPOSSIBILE_COPIARE_FILE.
    ''' </summary>
    Public Sub CopyTo(ByVal Destination As CLSFW_FILE, Optional ByVal OverWrite As Boolean = False)
        Try
            ResetStatus()
            If Position = EnumResourcePosition.CLIENT Then
                SetStatus(EnumStatusType.IMPOSSIBILE_TRASFERIRE_FILE_DAL_CLIENT, MethodBase.GetCurrentMethod.DeclaringType.Name & " : " & MethodBase.GetCurrentMethod.Name & " : origine sul client")
                Throw New Exception("CLSFW_FILE: impossibile trasferire il file dal client")
            End If
            If Not File.Exists(CompleteFileName) Then
                SetStatus(EnumStatusType.FILE_NON_TROVATO, MethodBase.GetCurrentMethod.DeclaringType.Name & " : " & MethodBase.GetCurrentMethod.Name & " : " & CompleteFileName)
                Throw New Exception("CLSFW_FILE: file non trovato " & CompleteFileName)
            End If
            If Destination.Position = EnumResourcePosition.CLIENT Then
                CopyToClient(Destination)
            Else
                If File.Exists(Destination.CompleteFileName) AndAlso Not OverWrite Then
                    SetStatus(EnumStatusType.IMPOSSIBILE_COPIARE_FILE, MethodBase.GetCurrentMethod.DeclaringType.Name & " : " & MethodBase.GetCurrentMethod.Name & " : il file esiste " & Destination.CompleteFileName)
                    Throw New Exception("CLSFW_FILE: il file di destinazione esiste")
                End If
                Directory.CreateDirectory(Destination.WorkingFolder)
                File.Copy(CompleteFileName, Destination.CompleteFileName, OverWrite)
            End If
        Catch ex As Exception
            Fail(ex)
        End Try
    End Sub

    Private Sub CopyToClient(ByVal Destination As CLSFW_FILE)
        Dim data As Byte() = File.ReadAllBytes(CompleteFileName)
        Dim blocks As Integer = CInt(Math.Ceiling(data.Length / CDbl(BlockSize)))
        Try
            ConnectWebMode()
            Dim target As String = UnNormalizePath(Destination.CompleteFileName, False)
            Dim start As New CLSFW_JSONPARSER.CMD_WebSGDS2CStartCopy(Handle, GetNewReqID(), blocks.ToString(), data.Length, target)
            CheckAnswer(SendWebSGDCommand(start.GetSerializedObject(), False))
            For i As Integer = 0 To blocks - 1
                Dim count As Integer = Math.Min(BlockSize, data.Length - i * BlockSize)
                Dim block As New CLSFW_JSONPARSER.CMD_WebSGDS2CCopyBlock(Handle, GetNewReqID(), i, Convert.ToBase64String(data, i * BlockSize, count))
                CheckAnswer(SendWebSGDCommand(block.GetSerializedObject(), False))
            Next
        Finally
            DisconnectWebMode()
        End Try
    End Sub

    ''' <summary>Opens the file for reading (138's adapters); it must exist, else FILE_NON_TROVATO.</summary>
    Public Overridable Sub OpenForRead()
        Try
            ResetStatus()
            CheckServerFile()
            If Not File.Exists(CompleteFileName) Then
                SetStatus(EnumStatusType.FILE_NON_TROVATO, Me.GetType().Name & " : OpenForRead : " & CompleteFileName)
                Throw New FileNotFoundException("CLSFW_FILE: file non trovato " & CompleteFileName)
            End If
            pOpenFileMode = EnumOpenFileMode.READ
        Catch ex As Exception
            Fail(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the file for writing: a missing file is created only with CreateIfNotExists (else
    ''' FILE_NON_TROVATO), an existing one is emptied only with OverWrite.
    ''' </summary>
    Public Overridable Sub OpenForWrite(ByVal CreateIfNotExists As Boolean, ByVal OverWrite As Boolean)
        Try
            ResetStatus()
            CheckServerFile()
            pCreateIfNotExists = CreateIfNotExists
            pOverWrite = OverWrite
            If Not File.Exists(CompleteFileName) Then
                If Not CreateIfNotExists Then
                    SetStatus(EnumStatusType.FILE_NON_TROVATO, Me.GetType().Name & " : OpenForWrite : " & CompleteFileName)
                    Throw New FileNotFoundException("CLSFW_FILE: file non trovato " & CompleteFileName)
                End If
                CreateWithOverWrite(False)
            ElseIf OverWrite Then
                CreateWithOverWrite(True)
            End If
            pOpenFileMode = EnumOpenFileMode.WRITE
        Catch ex As Exception
            Fail(ex)
        End Try
    End Sub

    Public Overridable Sub Close()
        pOpenFileMode = EnumOpenFileMode.CLOSEFILE
    End Sub

    ''' <summary>Reading and writing work on files of this machine only.</summary>
    Protected Sub CheckServerFile()
        If Position = EnumResourcePosition.CLIENT Then
            SetStatus(EnumStatusType.FUNZIONE_NON_SUPPORTATA_IN_MODALITA_CLIENT, Me.GetType().Name & " : file sul client")
            Throw New Exception("CLSFW_FILE: funzione non supportata in modalita' client")
        End If
    End Sub

    ''' <summary>Records the error (keeping a more precise one already set) and rethrows it when RaiseException is set.</summary>
    Protected Sub FailOperation(ByVal ex As Exception)
        Fail(ex)
    End Sub

    Private Sub CheckAnswer(ByVal Answer As String)
        If CLSFW_JSONPARSER.DeserializeResponse(Answer).status <> 1 Then
            SetStatus(EnumStatusType.FILE_ERRORE_TRASFERIMENTO, "CLSFW_FILE : CopyTo : trasferimento rifiutato dal client")
            Throw New Exception("CLSFW_FILE: errore di trasferimento")
        End If
    End Sub

    Private Sub ReadFileInformation()
        FileInfo = New CLSFW_FILEINFO
        FileInfo.GetFileInfo(Me)
    End Sub

    ''' <summary>Records the error (keeping a more precise one already set) and rethrows it when RaiseException is set.</summary>
    Private Sub Fail(ByVal ex As Exception)
        If pStatus.code = EnumStatusType.OK Then
            SetStatus(EnumStatusType.ERRORE_SCONOSCIUTO, Me.GetType().Name & " : " & ex.Message)
        End If
        If RaiseException Then Throw ex
    End Sub
#End Region

    Public Overrides Function CopyObject() As CLSFW_VIRTUALRESOURCE
        ResetStatus()
        Dim It As New CLSFW_FILE
        It.SetPropertyFromResource(Me)
        It.pFileName = pFileName
        It.pRelativePath = pRelativePath
        It.pOpenFileMode = pOpenFileMode
        Return It
    End Function

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overrides Sub Dispose(ByVal disp As Boolean)
        If Not disposed AndAlso disp Then
            If FileInfo IsNot Nothing Then FileInfo.Dispose()
            FileInfo = Nothing
        End If
        MyBase.Dispose(disp)
    End Sub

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
