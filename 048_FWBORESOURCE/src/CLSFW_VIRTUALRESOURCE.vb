' Gives file-based resources a shared base for splitting backslash paths into folder, name and
' extension and for finding user, server and installation folders, either locally or through
' WebSGD commands to the client. In web mode, GetRemotePath opens a WebSGD connection, picks a
' command format by the client's WebSGD version, decodes the reply and always disconnects
' afterwards. FindSystemPath and FindFixedFilePath build on that lookup or on the local
' environment. Unix clients send forward-slash paths, which NormalizePath turns into a
' drive-prefixed backslash form and UnNormalizePath turns back. Failures are reported through
' SetStatus, and most methods also rethrow.
Imports System.IO
Imports System.Text
Imports FWBO_CLIENTRESOURCE
Imports FWBO_WEBSGD
Imports FWBO_RESOURCE.CLSFW_JSONPARSER
Imports FWBO_RESOURCE.CLSFW_PUBLICENUM
Imports System.Reflection


Public MustInherit Class CLSFW_VIRTUALRESOURCE
    Inherits CLSFW_BASE
    Private pResourceType As EnumResourceType
    Private pRoot As String
    Private pTempRoot As String
    Private pVisibility As ResourceVisibility

    ''' <summary>
    ''' Where the resource lives. The constructor sets it to CLIENT in web mode and SERVER
    ''' otherwise, and SetPropertyFromResource copies it.
    ''' </summary>
    Private pPosition As EnumResourcePosition

    ''' <summary>
    ''' Each instance creates its own helper in the constructor and releases it in Dispose.
    ''' SetPropertyFromResource does not copy it.
    ''' </summary>
    Private FileUtility As CLSFW_FILEUTILITY
    Private pDefaultEditPathPosition As EnumResourcePosition = EnumResourcePosition.CLIENT
    Private pCompletePathSeparator As String = ""

    Public MustOverride Function CopyObject() As CLSFW_VIRTUALRESOURCE

    Protected Property ResourceType() As EnumResourceType
        Get
            Return pResourceType
        End Get
        Set(ByVal value As EnumResourceType)
            pResourceType = value
        End Set
    End Property
    Protected ReadOnly Property Root() As String
        Get
            Return pRoot
        End Get
    End Property
    Protected Property TempRoot() As String
        Get
            Return pTempRoot
        End Get
        Set(ByVal value As String)
            pTempRoot = value
        End Set
    End Property
    Protected Property Visibility() As ResourceVisibility
        Get
            Return pVisibility
        End Get
        Set(ByVal value As ResourceVisibility)
            pVisibility = value
        End Set
    End Property

    Public Sub New()
        Try
            pVisibility = ResourceVisibility.EVERYONE
            pPosition = IIf(WebMode, EnumResourcePosition.CLIENT, EnumResourcePosition.SERVER)

            FileUtility = New CLSFW_FILEUTILITY


        Catch ex As Exception
            SetStatus(EnumStatusType.ERRORE_SCONOSCIUTO, MethodBase.GetCurrentMethod.DeclaringType.Name + " : " + MethodBase.GetCurrentMethod.Name + " : " + ex.Message)
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Returns the folder part of a path. Example: "C:\a\b.txt" gives "C:\a". With no backslash, or
    ''' with one only at index 0 as in "\b.txt", the folder is empty. The method then returns ""
    ''' and, for absolute paths only, sets PATH_NON_VALIDO.
    ''' </summary>
    Protected Overloads Friend Function GetPath(ByVal CompletePath As String, Optional ByVal IsRelativePath As Boolean = False) As String
        Try
            Dim tmpPath As String
            'Normalize path for old clients
            'Under new code, CompletePath contains relative path, under old code contains absolute path
            CompletePath = NormalizePath(CompletePath, IsRelativePath)

            ' The status is reset only after normalization, so a status from an earlier call is
            ' cleared before the path is inspected.
            SetStatus(EnumStatusType.OK, "")

            tmpPath = ""
            Dim tmpIndice As Integer
            tmpIndice = CompletePath.LastIndexOf("\")
            If tmpIndice > -1 Then
                tmpPath = CompletePath.Substring(0, tmpIndice)
            End If
            If tmpPath = "" Then
                'If the path is the root, set that as response
                'Else if the path is another relative path don't change it
                If Not IsRelativePath Then
                    SetStatus(EnumStatusType.PATH_NON_VALIDO, MethodBase.GetCurrentMethod.DeclaringType.Name + " : " + MethodBase.GetCurrentMethod.Name + " : " + "Path non valido " + CompletePath)
                End If
                Return ""
            Else

                Return tmpPath
            End If
        Catch ex As Exception
            SetStatus(EnumStatusType.ERRORE_SCONOSCIUTO, MethodBase.GetCurrentMethod.DeclaringType.Name + " : " + MethodBase.GetCurrentMethod.Name + " : " + ex.Message)
            Throw ex
        End Try

    End Function
    Protected Overloads Friend Function GetFileName(ByVal CompletePath As String) As String
        Dim sFileName As String
        ' InStrRev is 1-based and returns 0 when there is no backslash, so n + 1 always points at
        ' the first character of the name.
        Dim n As Integer = InStrRev(CompletePath, "\", -1, CompareMethod.Text)
        ' Example: "C:\a\b.txt" has length 10 and n = 5, so Mid reads from 6 and gives "b.txt".
        ' Mid allows a length past the end. A path ending in "\" gives "" and sets
        ' PATH_NON_VALIDO, but "" is still returned.
        sFileName = Mid(CompletePath, n + 1, Len(CompletePath) - n + 1).TrimEnd
        If sFileName = "" Then
            SetStatus(EnumStatusType.PATH_NON_VALIDO, MethodBase.GetCurrentMethod.DeclaringType.Name + " : " + MethodBase.GetCurrentMethod.Name + " : " + "Path non valido")
        End If
        Return sFileName
    End Function
    ''' <summary>
    ''' Takes the text after the last dot: "a.tar.gz" gives "gz". No dot, or a trailing dot, gives
    ''' "".
    ''' </summary>
    Protected Overloads Friend Function GetExtension(ByVal FileName As String) As String
        Dim indice As Integer
        Dim retval As String = ""

        indice = FileName.LastIndexOf(".")
        If indice >= 0 Then
            retval = FileName.Substring(indice + 1)
        End If
        Return retval
    End Function
    Protected Sub SetRoot(ByVal Root As String)
        pRoot = Root
    End Sub
    Protected Sub SetTempRoot(ByVal TempRoot As String)
        pTempRoot = TempRoot
    End Sub
    Protected Sub SetType(ByVal Type As EnumResourceType)
        pResourceType = Type
    End Sub
    ''' <summary>
    ''' Asks the web client for a special folder. Only "Personal", "Desktop" and "Local AppData" map
    ''' to a result; any other name returns "". A reply status other than 1 sets PATH_NON_TROVATO
    ''' and returns "".
    ''' </summary>
    Private Function GetRemotePath(ByVal folder As String) As String
        Dim WebSGDResponseF As WebSGDResponseFolder
        Dim WebSGDResponseSF As WebSGDResponseSpecialFolder
        Dim sJson As String

        Dim ret As String = ""
        Try
            ResetStatus()
            ConnectWebMode()

            ' Clients at or above this version get the special-folder command, whose Base64 reply
            ' carries documents, desktop and temp together. Older clients get the single-folder
            ' command, which returns a plain path.
            If WebSGDVersion() >= 20150303 Then
                Dim r As New CMD_WebSGDGetSpecialFolder(Me.Handle, GetNewReqID(), folder)
                MOD_LOG.LogDebug("CLSFW_VIRTUALRESORUCE", "Version >= 20150303 -> " + r.GetSerializedObject())

                sJson = SendWebSGDCommand(r.GetSerializedObject, False)
                MOD_LOG.LogDebug("CLSFW_VIRTUALRESORUCE", "Response -> " + sJson)

                WebSGDResponseSF = DeserializeResponseSpecialFolder(sJson)
                MOD_LOG.LogDebug("CLSFW_VIRTUALRESORUCE", "After IF | WebSGDResponseSF.status -> " + Convert.ToString(WebSGDResponseSF.status))
                MOD_LOG.LogDebug("CLSFW_VIRTUALRESORUCE", "WebSGDResponseSF.ret.temp -> " + CLSFW_BASE64CODE.DecodeBase64(WebSGDResponseSF.ret.temp))

                If WebSGDResponseSF.status <> 1 Then
                    SetStatus(EnumStatusType.PATH_NON_TROVATO, "")
                Else
                    Select Case folder
                        Case "Personal"
                            ret = CLSFW_BASE64CODE.DecodeBase64(WebSGDResponseSF.ret.documents)
                        Case "Desktop"
                            ret = CLSFW_BASE64CODE.DecodeBase64(WebSGDResponseSF.ret.desktop)
                        Case "Local AppData"
                            ret = CLSFW_BASE64CODE.DecodeBase64(WebSGDResponseSF.ret.temp)
                    End Select
                End If
            Else
                Dim r As New CMD_WebSGDGetFolder(Me.Handle, GetNewReqID(), folder)
                MOD_LOG.LogDebug("CLSFW_VIRTUALRESORUCE", "Version < 20150303 ")

                sJson = SendWebSGDCommand(r.GetSerializedObject, False)
                WebSGDResponseF = DeserializeResponseFolder(sJson)
                If WebSGDResponseF.status <> 1 Then
                    SetStatus(EnumStatusType.PATH_NON_TROVATO, "")
                Else
                    ret = WebSGDResponseF.ret
                End If
            End If
        Catch ex As Exception
            ' Every exception is reported as the client not responding and replaced by a new
            ' exception, so the original exception object is not passed on. The Finally block
            ' still disconnects.
            SetStatus(EnumStatusType.CLIENT_NON_RISPONDE, MethodBase.GetCurrentMethod.DeclaringType.Name + " : " + MethodBase.GetCurrentMethod.Name + " :  Nessuna Risposta Dal Client - " + ex.Message)
            Throw New Exception("GetRemotePath: Nessuna Risposta Dal Client ")
        Finally
            DisconnectWebMode()
        End Try
        Return ret
    End Function
    'Leggo i percorsi delle cartelle di sistema sia in locale che in remoto
    Protected Function FindSystemPath(ByVal SystemFilePath As EnumSystemPath) As String
        Dim SystemPath As String = ""
        Try

            ' In web mode the folders belong to the remote client's machine, not to the machine
            ' running this code.
            If WebMode Then
                'Client Web

                Select Case SystemFilePath
                    Case EnumSystemPath.USERDOCUMENTS
                        SystemPath = GetRemotePath("Personal")
                    Case EnumSystemPath.USERDESKTOP
                        SystemPath = GetRemotePath("Desktop")
                    Case EnumSystemPath.USERTEMP
                        SystemPath = GetRemotePath("Local AppData")

                        ' Older clients return the Local AppData folder itself, so "\Temp" is
                        ' appended to reach the temp folder. Newer clients already return the temp
                        ' folder through the temp field. An empty result is left empty.
                        If WebSGDVersion() < 20150303 AndAlso SystemPath <> "" Then
                            SystemPath = SystemPath + "\Temp"
                        End If

                End Select
            Else
                'Client Locale
                Select Case SystemFilePath
                    Case EnumSystemPath.USERDOCUMENTS
                        SystemPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                    Case EnumSystemPath.USERDESKTOP
                        SystemPath = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
                    Case EnumSystemPath.USERTEMP
                        SystemPath = Path.GetTempPath
                End Select

            End If
        Catch ex As Exception
            Throw ex

        End Try
        Return SystemPath

    End Function
    'Leggo i percorsi del server in base al resource type
    Protected Function FindServerPath(ByVal ServerFilePath As Integer) As String
        ' The integer is passed through unchanged to the file utility, which resolves it to a
        ' server folder.
        Return FileUtility.GetServerPath(ServerFilePath)

    End Function
    'Leggo la directory dell'installazione
    Protected Function FindFixedFilePath(ByVal FilePath As EnumFixedPath) As String
        ' The base is two levels above the executing assembly's folder. Each GetParent call
        ' removes one directory level.
        Dim tmpStr As String = AssemblyDirectory()
        tmpStr = System.IO.Directory.GetParent(tmpStr).FullName
        tmpStr = System.IO.Directory.GetParent(tmpStr).FullName

        Select Case FilePath
            ' In cloud mode, these folders are rooted at the customer path instead, and that path
            ' is created if it does not exist. All other fixed paths keep the installation base.
            Case EnumFixedPath.TEMP, EnumFixedPath.USERFILETEMP, EnumFixedPath.USERFILERPT, EnumFixedPath.CONFIG, EnumFixedPath.ARCHIVIO, EnumFixedPath.LOG
                If CloudMode Then
                    tmpStr = CloudCustomerPath()
                    If Not Directory.Exists(tmpStr) Then
                        Directory.CreateDirectory(tmpStr)
                    End If

                End If
        End Select

        ' Appends the folder name that the file utility gives for this enum value, separated by a
        ' backslash.
        tmpStr = tmpStr & "\" + FileUtility.GetFixedFolder(FilePath)
        Return tmpStr
    End Function

    Protected Function AssemblyDirectory() As String
        ' CodeBase is a file URI. Unescaping the UriBuilder path turns sequences such as "%20"
        ' back into spaces before the directory is taken.
        Dim codeBase As String = System.Reflection.Assembly.GetExecutingAssembly().CodeBase
        Dim builder As New UriBuilder(codeBase)
        Dim path As String = Uri.UnescapeDataString(builder.Path)
        Return System.IO.Path.GetDirectoryName(path)
    End Function
    Public Function GetFileLocationDescription(ByVal FileLocation As Integer) As String
        Return FileUtility.GetFileLocationDescription(FileLocation)

    End Function
    Public Function GetSystemPathDescription(ByVal SystemPath As EnumSystemPath) As String
        Return FileUtility.GetSystemPathDescription(SystemPath)
    End Function
    Public Function GetFixedPathDescription(ByVal FixedPath As EnumFixedPath) As String
        Return FileUtility.GetFixedFolderDescription(FixedPath)
    End Function
    Protected Function GetServerPathDescription(ByVal ServerPath As Integer) As String
        Return FileUtility.GetServerFolder(ServerPath)
    End Function
    ''' <summary>
    ''' Copies type, roots, visibility and position from another resource onto this instance. Each
    ''' instance keeps its own file utility.
    ''' </summary>
    Protected Sub SetPropertyFromResource(ByRef Resource As CLSFW_VIRTUALRESOURCE)
        Me.SetType(Resource.ResourceType)
        Me.SetRoot(Resource.Root)
        Me.SetTempRoot(Resource.TempRoot)
        Me.Visibility = Resource.Visibility
        Me.Position = Resource.Position
    End Sub
    Protected Overridable ReadOnly Property ServerPathValues() As Integer()
        Get
            Return FileUtility.GetServerValues
        End Get
    End Property
    ''' <summary>
    ''' Standard dispose pattern: managed members are released only when disp is True and only once.
    ''' The base class is disposed in either case.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disp As Boolean)
        If Not Me.disposed Then
            If disp Then

                If Me.FileUtility IsNot Nothing Then
                    Me.FileUtility.Dispose()
                End If

                Me.FileUtility = Nothing

            End If

        End If
        MyBase.Dispose(disp)

    End Sub

    ''' <summary>
    ''' Unknown values fall back to UTF-8, the same as UTF8.
    ''' </summary>
    Protected Function GetEncodingType(EncodingCharset As EncodingType) As System.Text.Encoding
        Select Case EncodingCharset
            Case EncodingType.ANSI
                Return System.Text.Encoding.GetEncoding(1252) 'ANSI

            Case EncodingType.UTF8
                Return System.Text.Encoding.UTF8

            Case EncodingType.DefaultEncoding
                Return System.Text.Encoding.Default
            Case Else
                Return System.Text.Encoding.UTF8
        End Select

    End Function


    Public Overridable Property Position() As EnumResourcePosition
        Get
            Return pPosition
        End Get
        Set(ByVal value As EnumResourcePosition)
            pPosition = value
        End Set
    End Property
    Public Overridable Function GetDriveNames() As String()
        Return FileUtility.GetDriveNames
    End Function
    Public Overrides Function IsWebSGDOn() As Boolean
        Return MyBase.IsWebSGDOn
    End Function
    Public Overrides Function IsWebModeOn() As Boolean
        Return MyBase.IsWebModeOn()
    End Function
    Public Overrides Function IsClientResourceUsable() As Boolean
        Return MyBase.IsClientResourceUsable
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
    ''' <summary>
    ''' Turns a stored edit path of the form "kind|value|text" into a readable label. Kind 0 is a
    ''' fixed path, 1 a system path, 2 and 3 file locations, and 4 a server path. Example:
    ''' "2|x|report" gives the description of location 2 followed by " - report". Text without "|"
    ''' is returned unchanged. An unknown kind gives "".
    ''' </summary>
    Public Overridable Function EditPathToString(ByVal EditPathFormat As String) As String
        Dim T() As String
        Dim Ret As String = ""
        Try

            T = EditPathFormat.Split("|")
            If T.Length = 1 Then
                Ret = EditPathFormat
            Else
                Select Case T(0)
                    Case CType(0, String)
                        ' T(2) is read in every branch. A format with only two parts raises inside
                        ' the Try, so the status is set and "" is returned.
                        Ret = FileUtility.GetFixedFolderDescription(CType(T(1), EnumFixedPath)) + " - " + T(2)
                    Case CType(2, String)
                        Ret = GetFileLocationDescription(2) + " - " + T(2)
                    Case CType(1, String)
                        Ret = GetSystemPathDescription(CType(T(1), EnumSystemPath)) + " - " + T(2)
                    Case CType(3, String)
                        Ret = GetFileLocationDescription(3) + " - " + T(2)
                    Case CType(4, String)
                        Ret = FileUtility.GetServerPath(CInt(T(1))) + " - " + T(2)

                End Select
            End If
        Catch ex As Exception
            SetStatus(EnumStatusType.ERRORE_SCONOSCIUTO, MethodBase.GetCurrentMethod.DeclaringType.Name + " : " + MethodBase.GetCurrentMethod.Name + " : " + ex.Message)
        End Try
        Return Ret

    End Function


    ''' <summary>
    ''' Splits at the last backslash: "C:\a\b" gives path "C:\a" and file "b". Without a backslash,
    ''' path is "" and file is the whole string. Unlike GetPath, this method does not normalize the
    ''' path or set any status.
    ''' </summary>
    Public Overridable Sub splitPath(ByVal complete As String, ByRef path As String, ByRef file As String)
        Dim i As Integer = complete.LastIndexOf("\")

        If i = -1 Then
            path = ""
            file = complete
        Else
            path = complete.Substring(0, i)
            file = complete.Substring(i + 1, complete.Length - (i + 1))
        End If
    End Sub

    Public Overridable Property DefaultEditPathPosition() As EnumResourcePosition
        Get
            Return pDefaultEditPathPosition
        End Get
        Set(value As EnumResourcePosition)
            pDefaultEditPathPosition = value
        End Set
    End Property


    ''' <summary>
    ''' Applies only to Unix clients. Nothing becomes "", an absolute path longer than two
    ''' characters that starts with "/" gets a "C:" prefix, and every slash becomes a backslash.
    ''' Example: "/home/x" gives "C:\home\x". A short path such as "/a" only has its slash
    ''' converted, giving "\a".
    ''' </summary>
    Friend Function NormalizePath(ByVal Path As String, Optional IsRelativePath As Boolean = False) As String
        If Me.IsUnixClient() Then
            Path = If(Path, "")
            If Not IsRelativePath AndAlso Path.Length > 2 AndAlso Path.Substring(0, 1) = "/" Then
                Path = "C:" + Path
            End If
            Return Path.Replace("/", "\")
        Else
            Return Path
        End If
    End Function

    ''' <summary>
    ''' Reverses NormalizePath for Unix clients. A leading "C:" is dropped from absolute paths
    ''' longer than two characters, and backslashes become slashes. Example: "C:\home\x" gives
    ''' "/home/x". Other clients get the path back unchanged.
    ''' </summary>
    Friend Function UnNormalizePath(ByVal Path As String, Optional IsRelativePath As Boolean = False) As String
        If Me.IsUnixClient Then
            Path = If(Path, "")
            If Not IsRelativePath AndAlso Path.Length > 2 AndAlso Path.Substring(0, 2) = "C:" Then
                Path = Path.Substring(2)
            End If
            Return Path.Replace("\", "/")
        Else
            Return Path
        End If
    End Function

    Public Overridable Shadows ReadOnly Property IsUnixClient() As Boolean
        Get
            Return MyBase.IsUnixClient
        End Get
    End Property


End Class
