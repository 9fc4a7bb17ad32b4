' Missing own code of the product, written from its callers (CLSFW_FOLDER, CLSFW_FILE): existence, size
' and date of a file or folder, read from the file system for SERVER resources and asked of the client
' agent (command fs_fileinfo) for CLIENT resources.
Imports System.IO
Imports FWBO_RESOURCE.CLSFW_PUBLICENUM

<ComClass(CLSFW_FILEINFO.ClassId, CLSFW_FILEINFO.InterfaceId, CLSFW_FILEINFO.EventsId)>
Public Class CLSFW_FILEINFO
    Inherits CLSFW_BASE

    Public Const ClassId As String = "3f0e6f4c-2d0a-4d59-9d46-5d1e7f6a2b10"
    Public Const InterfaceId As String = "7a1c2b9e-4e63-4b1f-8f0d-0c9b5e3d6a21"
    Public Const EventsId As String = "b45d8e27-91f3-4c7a-a6e2-3e8f1d0c5b32"

    Private pFileExists As Boolean
    Private pFileSize As Long
    Private pFileDateTime As DateTime

    Public Sub New()
        MyBase.New()
    End Sub

    Friend Sub New(ByVal pRaiseException As Boolean)
        Me.New()
        Me.RaiseException = pRaiseException
    End Sub

    Public ReadOnly Property FileExists() As Boolean
        Get
            Return pFileExists
        End Get
    End Property

    Public ReadOnly Property FileSize() As Long
        Get
            Return pFileSize
        End Get
    End Property

    Public ReadOnly Property FileDateTime() As DateTime
        Get
            Return pFileDateTime
        End Get
    End Property

    Public Sub GetFolderInfo(ByVal Folder As CLSFW_FOLDER)
        If Folder.Position = EnumResourcePosition.CLIENT Then
            GetRemoteInfo(Folder.UnNormalizePath(Folder.Path, False))
        Else
            pFileExists = Directory.Exists(Folder.Path)
            pFileSize = 0
            pFileDateTime = If(pFileExists, Directory.GetLastWriteTime(Folder.Path), DateTime.MinValue)
        End If
    End Sub

    Public Sub GetFileInfo(ByVal File As CLSFW_FILE)
        If File.Position = EnumResourcePosition.CLIENT Then
            GetRemoteInfo(File.UnNormalizePath(File.CompleteFileName, False))
        Else
            Dim info As New FileInfo(File.CompleteFileName)
            pFileExists = info.Exists
            pFileSize = If(pFileExists, info.Length, 0)
            pFileDateTime = If(pFileExists, info.LastWriteTime, DateTime.MinValue)
        End If
    End Sub

    ''' <summary>Status 1 from the agent means the path exists; any other status means it does not.</summary>
    Private Sub GetRemoteInfo(ByVal RemotePath As String)
        Try
            ConnectWebMode()
            Dim cmd As New CLSFW_JSONPARSER.CMD_WebSGDFileInfo(Handle, GetNewReqID(), RemotePath)
            Dim res As CLSFW_JSONPARSER.WebSGDResponseFileInfo = CLSFW_JSONPARSER.DeserializeResponseFileInfo(SendWebSGDCommand(cmd.GetSerializedObject(), False))
            pFileExists = (res.status = 1)
            pFileSize = If(pFileExists, res.ret.size, 0)
            pFileDateTime = DateTime.MinValue
            If pFileExists Then DateTime.TryParse(res.ret.filedate & " " & res.ret.time, pFileDateTime)
        Finally
            DisconnectWebMode()
        End Try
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
