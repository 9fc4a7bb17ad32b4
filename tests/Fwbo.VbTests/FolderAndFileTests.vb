Imports System.IO
Imports FWBO_RESOURCE
Imports Xunit

Public Class FolderAndFileTests

    Private Shared Function NewBase() As String
        Return Path.Combine(Path.GetTempPath(), "fwbo_" & Guid.NewGuid().ToString("N"))
    End Function

    <Fact>
    Public Sub FolderIsCreatedFilledCopiedAndDeleted()
        Dim base As String = NewBase()
        Dim folder As New CLSFW_FOLDER()
        folder.InitializeFromPath(base, "docs\2024")
        Assert.False(folder.FolderExists)
        folder.CreateRelativePath()
        Assert.Equal(CLSFW_PUBLICENUM.EnumStatusType.OK, folder.Status)
        Assert.True(folder.FolderExists)
        Assert.Equal("2024", folder.FolderName)

        Dim source As New CLSFW_FILE()
        source.InitializeFromFolder(folder, "a.txt")
        source.Create()
        File.WriteAllText(source.ServerAbsolutePath, "hello")
        Assert.True(source.FileExists)
        Assert.Equal(5L, source.FileSize)
        Assert.Equal("txt", source.FileExtension)

        Dim copy As New CLSFW_FILE()
        copy.InitializeFromFolder(folder, "b.txt")
        source.CopyTo(copy)
        Assert.Equal(CLSFW_PUBLICENUM.EnumStatusType.OK, source.Status)
        Assert.Equal("hello", File.ReadAllText(copy.ServerAbsolutePath))

        Assert.True(folder.DeleteFolder(True))
        Assert.False(folder.FolderExists)
        Assert.False(Directory.Exists(base & "/docs/2024"))
    End Sub

    <Fact>
    Public Sub CopyOntoAnExistingFileNeedsOverWrite()
        Dim base As String = NewBase()
        Dim a As New CLSFW_FILE()
        a.InitializeFromManualServerFolder(base & "\a.txt")
        a.Create()
        File.WriteAllText(a.ServerAbsolutePath, "new")
        Dim b As New CLSFW_FILE()
        b.InitializeFromManualServerFolder(base & "\b.txt")
        b.Create()

        a.CopyTo(b, False)
        Assert.Equal(CLSFW_PUBLICENUM.EnumStatusType.IMPOSSIBILE_COPIARE_FILE, a.Status)
        Assert.Equal(0L, b.FileSize)

        a.CopyTo(b, True)
        Assert.Equal(CLSFW_PUBLICENUM.EnumStatusType.OK, a.Status)
        Assert.Equal("new", File.ReadAllText(b.ServerAbsolutePath))

        Dim missing As New CLSFW_FILE()
        missing.InitializeFromManualServerFolder(base & "\none.txt")
        missing.CopyTo(b, True)
        Assert.Equal(CLSFW_PUBLICENUM.EnumStatusType.FILE_NON_TROVATO, missing.Status)
        missing.RaiseException = True
        Assert.ThrowsAny(Of Exception)(Sub() missing.CopyTo(b, True))
        Directory.Delete(base, True)
    End Sub

    <Fact>
    Public Sub DeletingAFolderThatIsNotEmptyNeedsRecursive()
        Dim base As String = NewBase()
        Directory.CreateDirectory(Path.Combine(base, "x"))
        Dim folder As New CLSFW_FOLDER()
        folder.InitializeFromPath(base)
        Assert.False(folder.DeleteFolder(False))
        Assert.Equal(CLSFW_PUBLICENUM.EnumStatusType.IMPOSSIBILE_CANCELLARE_CARTELLA, folder.Status)
        Assert.True(folder.DeleteFolder(True))
    End Sub

    <Fact>
    Public Sub FixedLogFolderMovesUnderTheCustomerFolderInCloudMode()
        Dim local As New CLSFW_FOLDER()
        local.InitializeFromFixedPath(CLSFW_PUBLICENUM.EnumFixedPath.fwlogSingleFolder)
        Assert.EndsWith("\Userfile\Log", local.Path)

        Dim customer As String = NewBase()
        Environment.SetEnvironmentVariable("CloudCustomerPath", customer)
        Try
            Dim cloud As New CLSFW_FOLDER()
            cloud.InitializeFromFixedPath(CLSFW_PUBLICENUM.EnumFixedPath.LOG)
            Assert.Equal(customer & "\Log", cloud.Path)
            Assert.True(Directory.Exists(customer))
            ' Fixed folders outside the user files stay under the installation root.
            cloud.InitializeFromFixedPath(CLSFW_PUBLICENUM.EnumFixedPath.IMMAGINI)
            Assert.EndsWith("\Risorse\Immagini", cloud.Path)
            Assert.DoesNotContain(customer, cloud.Path)
        Finally
            Environment.SetEnvironmentVariable("CloudCustomerPath", Nothing)
            If Directory.Exists(customer) Then Directory.Delete(customer, True)
        End Try
    End Sub

    <Fact>
    Public Sub SavedPathsAreShownWithTheirFolderDescription()
        Dim folder As New CLSFW_FOLDER()
        Assert.Equal("TMS\Userfile\Log - run.log", folder.EditPathToString("0|" & CInt(CLSFW_PUBLICENUM.EnumFixedPath.LOG).ToString() & "|run.log"))
        Assert.Equal("U - Documenti - a.doc", folder.EditPathToString("1|" & CInt(CLSFW_PUBLICENUM.EnumSystemPath.USERDOCUMENTS).ToString() & "|a.doc"))
        Assert.Equal("Percorso locale - b", folder.EditPathToString("2|x|b"))
        Assert.Equal("C:\plain\path", folder.EditPathToString("C:\plain\path"))
        Assert.Equal("", folder.EditPathToString("0|notanumber|c"))
        Assert.Equal(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, folder.Status)
    End Sub

End Class
