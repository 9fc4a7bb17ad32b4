' Missing own code of the product: the zip archive kind of CLSFW_FILE that the open/save dialogs and
' CLSFW_CONSTRUCTOR create. It holds what CLSFW_FILE holds, and adds, extracts and renames the entries
' of the archive on this machine (138's FileZIPAdapter).
Imports FWBO_RESOURCE.CLSFW_PUBLICENUM

<ComClass(CLSFW_ZIPFILE.ClassId, CLSFW_ZIPFILE.InterfaceId, CLSFW_ZIPFILE.EventsId)>
Public Class CLSFW_ZIPFILE
    Inherits CLSFW_FILE

    Public Const ClassId As String = "4d71af35-8ec6-4094-b26d-9f30216e7243"
    Public Const InterfaceId As String = "5e82b046-9fd7-41a5-837e-a041327f8354"
    Public Const EventsId As String = "6f93c157-a0e8-42b6-948f-b15243809465"

    Public Sub New()
        MyBase.New()
        pFileType = EnumFileType.ZIP
    End Sub

    Friend Sub New(ByVal pRaiseException As Boolean)
        Me.New()
        Me.RaiseException = pRaiseException
    End Sub

    ''' <summary>Adds (or replaces) the file as an entry named after it.</summary>
    Public Sub AddFile(ByVal File As CLSFW_FILE)
        Try
            ResetStatus()
            CheckServerFile()
            Using archive As IO.Compression.ZipArchive = IO.Compression.ZipFile.Open(CompleteFileName, IO.Compression.ZipArchiveMode.Update)
                Dim existing As IO.Compression.ZipArchiveEntry = archive.GetEntry(File.FileName)
                If existing IsNot Nothing Then existing.Delete()
                IO.Compression.ZipFileExtensions.CreateEntryFromFile(archive, File.CompleteFileName, File.FileName)
            End Using
        Catch ex As Exception
            SetStatus(EnumStatusType.FILE_ZIP_IMPOSSIBILE_AGGIUNGERE_FILE, Me.GetType().Name & " : AddFile : " & ex.Message)
            FailOperation(ex)
        End Try
    End Sub

    ''' <summary>Adds the files of the folder (and of its subfolders) under the folder's name.</summary>
    Public Function AddFolder(ByVal Folder As CLSFW_FOLDER) As Boolean
        Try
            ResetStatus()
            CheckServerFile()
            Using archive As IO.Compression.ZipArchive = IO.Compression.ZipFile.Open(CompleteFileName, IO.Compression.ZipArchiveMode.Update)
                For Each name As String In Folder.GetFileNames("", IO.SearchOption.AllDirectories)
                    Dim entryName As String = Folder.FolderName & "/" & name.Replace("\", "/")
                    Dim existing As IO.Compression.ZipArchiveEntry = archive.GetEntry(entryName)
                    If existing IsNot Nothing Then existing.Delete()
                    IO.Compression.ZipFileExtensions.CreateEntryFromFile(archive, IO.Path.Combine(Folder.Path, name), entryName)
                Next
            End Using
            Return True
        Catch ex As Exception
            SetStatus(EnumStatusType.FILE_ZIP_IMPOSSIBILE_AGGIUNGERE_FILE, Me.GetType().Name & " : AddFolder : " & ex.Message)
            FailOperation(ex)
            Return False
        End Try
    End Function

    ''' <summary>Extracts every entry into Folder (the archive's own folder when Nothing).</summary>
    Public Sub ExtractAll(Optional ByVal Folder As CLSFW_FOLDER = Nothing, Optional ByVal OverWrite As Boolean = False)
        Try
            ResetStatus()
            CheckServerFile()
            Using archive As IO.Compression.ZipArchive = IO.Compression.ZipFile.OpenRead(CompleteFileName)
                For Each entry As IO.Compression.ZipArchiveEntry In archive.Entries
                    If entry.Name <> "" Then ExtractEntry(entry, Folder, OverWrite)
                Next
            End Using
        Catch ex As Exception
            SetStatus(EnumStatusType.FILE_ZIP_IMPOSSIBILE_ESTRARRE_FILE, Me.GetType().Name & " : ExtractAll : " & ex.Message)
            FailOperation(ex)
        End Try
    End Sub

    ''' <summary>Extracts one entry into Folder (the archive's own folder when Nothing); Nothing when the archive has no such entry.</summary>
    Public Function ExtractFile(ByVal FileName As String, Optional ByVal Folder As CLSFW_FOLDER = Nothing, Optional ByVal OverWrite As Boolean = False) As CLSFW_FILE
        Try
            ResetStatus()
            CheckServerFile()
            Using archive As IO.Compression.ZipArchive = IO.Compression.ZipFile.OpenRead(CompleteFileName)
                Dim entry As IO.Compression.ZipArchiveEntry = archive.GetEntry(FileName)
                If entry Is Nothing Then
                    SetStatus(EnumStatusType.FILE_ZIP_INDICE_NON_TROVATO, Me.GetType().Name & " : ExtractFile : " & FileName)
                    Return Nothing
                End If
                Return ExtractEntry(entry, Folder, OverWrite)
            End Using
        Catch ex As Exception
            SetStatus(EnumStatusType.FILE_ZIP_IMPOSSIBILE_ESTRARRE_FILE, Me.GetType().Name & " : ExtractFile : " & ex.Message)
            FailOperation(ex)
            Return Nothing
        End Try
    End Function

    Private Function ExtractEntry(ByVal Entry As IO.Compression.ZipArchiveEntry, ByVal Folder As CLSFW_FOLDER, ByVal OverWrite As Boolean) As CLSFW_FILE
        Dim target As New CLSFW_FILE()
        If Folder Is Nothing Then
            target.InitializeFromPath(WorkingFolder, Entry.Name)
        Else
            target.InitializeFromFolder(Folder, Entry.Name)
        End If
        IO.Directory.CreateDirectory(target.WorkingFolder)
        IO.Compression.ZipFileExtensions.ExtractToFile(Entry, target.CompleteFileName, OverWrite)
        Return target
    End Function

    ''' <summary>True when the file is a readable zip archive.</summary>
    Public Function IsValid() As Boolean
        Try
            Using archive As IO.Compression.ZipArchive = IO.Compression.ZipFile.OpenRead(CompleteFileName)
                Return archive.Entries IsNot Nothing
            End Using
        Catch
            Return False
        End Try
    End Function

    ''' <summary>Gives the entry Path the name NewName (in the same folder of the archive).</summary>
    Public Sub RenameCompressedFile(ByVal Path As String, ByVal NewName As String)
        Try
            ResetStatus()
            CheckServerFile()
            Using archive As IO.Compression.ZipArchive = IO.Compression.ZipFile.Open(CompleteFileName, IO.Compression.ZipArchiveMode.Update)
                Dim entry As IO.Compression.ZipArchiveEntry = archive.GetEntry(Path)
                If entry Is Nothing Then
                    SetStatus(EnumStatusType.FILE_ZIP_INDICE_NON_TROVATO, Me.GetType().Name & " : RenameCompressedFile : " & Path)
                    Throw New Exception("CLSFW_ZIPFILE: voce non trovata " & Path)
                End If
                Dim folder As String = Path.Substring(0, Path.Length - entry.Name.Length)
                Dim renamed As IO.Compression.ZipArchiveEntry = archive.CreateEntry(folder & NewName)
                Using source As IO.Stream = entry.Open(), target As IO.Stream = renamed.Open()
                    source.CopyTo(target)
                End Using
                entry.Delete()
            End Using
        Catch ex As Exception
            FailOperation(ex)
        End Try
    End Sub

End Class
