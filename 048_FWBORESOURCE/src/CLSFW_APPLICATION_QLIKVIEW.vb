' Missing own code of the product, written from its callers (CLSFW_CONSTRUCTOR, 138's
' FrameworkApplicationQlikview) and built like CLSFW_APPLICATION_EXCEL: the QlikView launcher. The
' program is found through its App Paths registry key; QlikViewOpen opens a document with the user's
' credentials, on the client agent in web mode (command qlikViewOpen) or with the local program.
<ComClass(CLSFW_APPLICATION_QLIKVIEW.ClassId, CLSFW_APPLICATION_QLIKVIEW.InterfaceId, CLSFW_APPLICATION_QLIKVIEW.EventsId)>
Public Class CLSFW_APPLICATION_QLIKVIEW
    Inherits CLSFW_MANAGEDAPPLICATION

    Public Const ClassId As String = "a3d7e591-2f6c-4b08-9e4a-1c5b7d9f0e11"
    Public Const InterfaceId As String = "b4e8f6a2-307d-4c19-8f5b-2d6c8e0a1f22"
    Public Const EventsId As String = "c5f907b3-418e-4d2a-906c-3e7d9f1b2033"

    Private pBIFiles As CLSFW_ZIPFILE

    Public Sub New()
        pApplicationType = CLSFW_PUBLICENUM.EnumApplication.QLIKVIEW
    End Sub

    Friend Sub New(ByVal pRaiseException As Boolean)
        Me.New()
        Me.RaiseException = pRaiseException
    End Sub

    ''' <summary>The archive of BI documents handed to QlikView.</summary>
    Public Property BIFiles() As CLSFW_ZIPFILE
        Get
            Return pBIFiles
        End Get
        Set(ByVal value As CLSFW_ZIPFILE)
            pBIFiles = value
        End Set
    End Property

    Protected Overrides Function CheckApplicationPath() As String
        Dim cAppPath As String = ""
        Try
            If Not IsUnixClient Then
                Registry = New CLSFW_REGISTRY
                cAppPath = Registry.ReadRegistryValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\Qv.exe", "")
                pIsInstalled = (cAppPath <> "")
            Else
                pIsInstalled = True
            End If
        Catch ex As Exception
            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            Throw ex
        End Try
        Return cAppPath
    End Function

    ''' <summary>Opens the document File as User; False (and the status) when it could not be opened.</summary>
    Public Function QlikViewOpen(ByVal File As CLSFW_FILE, ByVal User As String, ByVal Password As String, Optional ByVal Serial As String = "") As Boolean
        Try
            ResetStatus()
            pSavedFile = File
            If Position = CLSFW_PUBLICENUM.EnumResourcePosition.CLIENT Then
                Try
                    ConnectWebMode()
                    Dim cmd As New CLSFW_JSONPARSER.CMD_WebSGDQlikViewOpen(Handle, GetNewReqID(), UnNormalizePath(File.CompleteFileName, False), User, Password, Serial)
                    Return CLSFW_JSONPARSER.DeserializeResponse(SendWebSGDCommand(cmd.GetSerializedObject(), False)).status = 1
                Finally
                    DisconnectWebMode()
                End Try
            End If
            AdditionalParameters = """" & File.CompleteFileName & """ /user " & User & " /password " & Password
            Open()
            Return Status = CLSFW_PUBLICENUM.EnumStatusType.OK
        Catch ex As Exception
            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.QLIKVIEW_IMPOSSIBILE_AGGIUNGERE_FILE, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            If RaiseException Then Throw ex
            Return False
        End Try
    End Function

    Private pEditEnabled As Boolean
    Private pSavedFile As CLSFW_FILE

    ''' <summary>Whether the documents are opened for editing (138's FrameworkApplicationQlikview).</summary>
    Public Property EditEnabled() As Boolean
        Get
            Return pEditEnabled
        End Get
        Set(ByVal value As Boolean)
            pEditEnabled = value
        End Set
    End Property

    ''' <summary>The document last opened with QlikViewOpen (Nothing before).</summary>
    Public ReadOnly Property SavedFile() As CLSFW_FILE
        Get
            Return pSavedFile
        End Get
    End Property

    ''' <summary>Adds a BI document to BIFiles (a temporary archive created on first use).</summary>
    Public Sub AddBIFile(ByVal File As CLSFW_FILE)
        Try
            ResetStatus()
            If pBIFiles Is Nothing Then
                pBIFiles = New CLSFW_FILESYSTEM().GenerateServerTemporaryZipFile()
            End If
            pBIFiles.AddFile(File)
        Catch ex As Exception
            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.QLIKVIEW_IMPOSSIBILE_AGGIUNGERE_FILE, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            If RaiseException Then Throw ex
        End Try
    End Sub

    ''' <summary>Adds a BI document given by its complete name on this machine.</summary>
    Public Sub AddServerAbsoluteBIFile(ByVal FileName As String)
        Dim file As New CLSFW_FILE()
        file.InitializeFromManualServerFolder(FileName)
        AddBIFile(file)
    End Sub

    Public Sub ClearFiles()
        If pBIFiles IsNot Nothing Then IO.File.Delete(pBIFiles.CompleteFileName)
        pBIFiles = Nothing
        pSavedFile = Nothing
    End Sub

    Public Overrides Function CopyObject() As CLSFW_VIRTUALRESOURCE
        ResetStatus()
        Dim obj As New CLSFW_APPLICATION_QLIKVIEW()
        obj.SetPropertyFromResource(Me)
        Return obj
    End Function

End Class
