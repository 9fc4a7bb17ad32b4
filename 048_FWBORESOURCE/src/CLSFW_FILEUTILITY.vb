' Builds in-memory lookup tables that turn framework enum values and integer codes into folder
' names, display descriptions and file extensions, and answers queries against them. The
' constructor fills every table once. The fixed-folder entries depend on whether the
' CloudCustomerPath environment variable is set. The server entries come from an XML file found
' relative to the executing assembly. The public getters return an empty string for enum values
' that are not defined or codes that are unknown. They rely on the constructor having run and on
' the dictionaries not yet having been set to Nothing by Dispose.
Imports System.IO
Imports System.Environment
Friend Class CLSFW_FILEUTILITY : Implements IDisposable
    'dictionary contenente le estensioni dei files
    Private FileExtensionDictionary As Dictionary(Of CLSFW_PUBLICENUM.EnumFileType, String)
    ''' <summary>
    ''' Relative folder path for each fixed-path member; the TEMP, USERFILE*, CONFIG, ARCHIVIO and
    ''' LOG entries differ between cloud and local mode.
    ''' </summary>
    Private FixedFolderDictionary As Dictionary(Of CLSFW_PUBLICENUM.EnumFixedPath, String)
    Private FixedFolderDescriptionDictionary As Dictionary(Of CLSFW_PUBLICENUM.EnumFixedPath, String)
    Private FilesLocationDictionary As Dictionary(Of CLSFW_PUBLICENUM.EnumFilesLocation, String)
    Private SystemPathDictionary As Dictionary(Of CLSFW_PUBLICENUM.EnumSystemPath, String)
    ''' <summary>
    ''' Keyed by the numeric codice from server_path.xml; element 0 of the value holds the
    ''' description and element 1 holds the path.
    ''' </summary>
    Private ServerPathDictionary As Dictionary(Of Integer, String())
    ''' <summary>
    ''' Each Add method runs exactly once here, because Dictionary.Add throws ArgumentException on a
    ''' repeated key. AddServerPath reads the disk during construction.
    ''' </summary>
    Sub New()
        'creo i dictionary
        FileExtensionDictionary = New Dictionary(Of CLSFW_PUBLICENUM.EnumFileType, String)()
        FixedFolderDictionary = New Dictionary(Of CLSFW_PUBLICENUM.EnumFixedPath, String)()
        FixedFolderDescriptionDictionary = New Dictionary(Of CLSFW_PUBLICENUM.EnumFixedPath, String)()
        FilesLocationDictionary = New Dictionary(Of CLSFW_PUBLICENUM.EnumFilesLocation, String)()
        SystemPathDictionary = New Dictionary(Of CLSFW_PUBLICENUM.EnumSystemPath, String)()
        ServerPathDictionary = New Dictionary(Of Integer, String())()
        AddFileExtension()
        AddFixedFolder()
        AddFilesLocation()
        AddSystemPath()
        AddServerPath()
    End Sub
    ''' <summary>
    ''' Only these three members get a key. If the enum defines others, GetSystemPathDescription
    ''' passes the IsDefined check for them but the indexer then throws KeyNotFoundException.
    ''' </summary>
    Private Sub AddSystemPath()
        SystemPathDictionary.Add(CLSFW_PUBLICENUM.EnumSystemPath.USERTEMP, "U - Temp")
        SystemPathDictionary.Add(CLSFW_PUBLICENUM.EnumSystemPath.USERDOCUMENTS, "U - Documenti")
        SystemPathDictionary.Add(CLSFW_PUBLICENUM.EnumSystemPath.USERDESKTOP, "U - Desktop")
    End Sub
    Private Sub AddFilesLocation()
        FilesLocationDictionary.Add(CLSFW_PUBLICENUM.EnumFilesLocation.FIXED, "FIXED")
        FilesLocationDictionary.Add(CLSFW_PUBLICENUM.EnumFilesLocation.SYSTEM, "SYSTEM")
        FilesLocationDictionary.Add(CLSFW_PUBLICENUM.EnumFilesLocation.MANUAL, "Percorso locale")
        FilesLocationDictionary.Add(CLSFW_PUBLICENUM.EnumFilesLocation.SERVER, "Percorso applicativo")
    End Sub
    Private Sub AddFileExtension()
        FileExtensionDictionary.Add(CLSFW_PUBLICENUM.EnumFileType.FILE, "")
        FileExtensionDictionary.Add(CLSFW_PUBLICENUM.EnumFileType.TEXT, "TXT")
        FileExtensionDictionary.Add(CLSFW_PUBLICENUM.EnumFileType.ZIP, "ZIP")
    End Sub
    ''' <summary>
    ''' Shared entries come first. TEMP gets its folder before the branch but its description inside
    ''' each branch. Exit Sub keeps the local-mode Adds from running after the cloud ones, which
    ''' would otherwise throw on duplicate keys.
    ''' </summary>
    Private Sub AddFixedFolder()
        FixedFolderDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.RISORSE, "Risorse")
        FixedFolderDescriptionDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.RISORSE, "TMS\Risorse")
        'risorse
        FixedFolderDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.XMLTABLES, "Risorse\XMLTables")
        FixedFolderDescriptionDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.XMLTABLES, "TMS\Risorse\XMLTables")
        FixedFolderDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.WORDAPP, "Risorse\WordApp")
        FixedFolderDescriptionDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.WORDAPP, "TMS\Risorse\WordApp")
        FixedFolderDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.RUNTIME, "Risorse\Runtime")
        FixedFolderDescriptionDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.RUNTIME, "TMS\Risorse\Runtime")
        FixedFolderDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.IMMAGINI, "Risorse\Immagini")
        FixedFolderDescriptionDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.IMMAGINI, "TMS\Risorse\Immagini")
        FixedFolderDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.ROOT, "")
        FixedFolderDescriptionDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.ROOT, "TMS")
        'device
        FixedFolderDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.DEVICE, "DEVICE")
        FixedFolderDescriptionDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.DEVICE, "TMS\Device")
        FixedFolderDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.TEMP, "Temp")
        ' In cloud mode, folders are flat names, for example CONFIG maps to "Config" instead of
        ' "Userfile\Config".
        If IsCloudModeOn() Then
            FixedFolderDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.USERFILETEMP, "Temp")
            FixedFolderDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.USERFILERPT, "Report")
            FixedFolderDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.CONFIG, "Config")
            FixedFolderDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.ARCHIVIO, "Data")
            'log - da usare con protezione
            FixedFolderDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.LOG, "Log")

            FixedFolderDescriptionDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.TEMP, "Temporanea")
            FixedFolderDescriptionDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.USERFILETEMP, "Userfile\Temp")
            FixedFolderDescriptionDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.USERFILERPT, "Report")
            FixedFolderDescriptionDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.CONFIG, "Configurazione")
            FixedFolderDescriptionDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.ARCHIVIO, "Archivio")
            FixedFolderDescriptionDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.LOG, "Log")
            Exit Sub
        End If
        ' In local mode, all user data sits under Userfile, and each description is prefixed with
        ' TMS.
        FixedFolderDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.USERFILETEMP, "Userfile\Temp")
        FixedFolderDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.USERFILERPT, "Userfile\Rpt")
        FixedFolderDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.CONFIG, "Userfile\Config")
        FixedFolderDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.ARCHIVIO, "Userfile\Data")
        'log - da usare con protezione
        FixedFolderDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.LOG, "Userfile\Log")
        'aggiungo le descrizion
        FixedFolderDescriptionDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.TEMP, "TMS\Temp")
        FixedFolderDescriptionDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.USERFILETEMP, "TMS\Userfile\Temp")
        FixedFolderDescriptionDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.USERFILERPT, "TMS\Userfile\Rpt")
        FixedFolderDescriptionDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.CONFIG, "TMS\Userfile\Config")
        FixedFolderDescriptionDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.ARCHIVIO, "TMS\Userfile\Archivio")
        FixedFolderDescriptionDictionary.Add(CLSFW_PUBLICENUM.EnumFixedPath.LOG, "TMS\Userfile\Log")
    End Sub
    ''' <summary>
    ''' CodeBase is a file URI, so its path is unescaped before GetDirectoryName is applied; for
    ''' example, %20 becomes a space. The result is the folder holding this assembly.
    ''' </summary>
    Protected Function AssemblyDirectory() As [String]
        Dim codeBase As String = System.Reflection.Assembly.GetExecutingAssembly().CodeBase
        Dim u As UriBuilder = New UriBuilder(codeBase)
        Return Path.GetDirectoryName(Uri.UnescapeDataString(u.Path))
    End Function

    ''' <summary>
    ''' Looks for the XML two levels above the assembly folder. With the assembly in
    ''' C:\TMS\Bin\Debug, GetParent gives C:\TMS\Bin, .Parent gives C:\TMS, and the file is
    ''' C:\TMS\Userfile\Exe\server_path.xml. If the file is absent, the dictionary stays empty.
    ''' </summary>
    Private Sub AddServerPath()
        Dim codice As String = ""
        Dim descrizione As String = ""
        Dim path As String = ""
        Dim xmlDocPath As String = ""
        ' Path dove trovo l'xml, in cui sono
        ' elencati i path accessibili
        xmlDocPath = Directory.GetParent(AssemblyDirectory()).Parent.FullName
        xmlDocPath = xmlDocPath + "\Userfile\Exe\server_path.xml"
        If File.Exists(xmlDocPath) Then
            'apro il file xml
            Dim DcmTxtRdr As New Xml.XmlTextReader(xmlDocPath)
            DcmTxtRdr.WhitespaceHandling = Xml.WhitespaceHandling.None
            ' With no resolver, external DTD or entity references in the file are not fetched.
            DcmTxtRdr.XmlResolver = Nothing
            ' Any failure while reading silently ends the load and keeps the entries added so far.
            ' Failures include malformed XML, a non-numeric codice, a repeated code, or elements
            ' in an unexpected order.
            Try
                'mi raccordo al tag server_paths 
                DcmTxtRdr.ReadToFollowing("server_paths")

                'leggo le info contentute in nel tag server_paths 
                Do While DcmTxtRdr.Read = True

                    ' Each entry must list codice, path and descrizione in that order, because
                    ' ReadElementContentAsString checks the name and moves past each element. For
                    ' example,
                    ' <codice>3</codice><path>D:\Share</path><descrizione>Main</descrizione>
                    ' stores key 3 with {"Main", "D:\Share"}. ReadEndElement then consumes the
                    ' closing tag of the enclosing entry.
                    If DcmTxtRdr.IsStartElement("codice") Then
                        codice = DcmTxtRdr.ReadElementContentAsString("codice", "")
                        path = DcmTxtRdr.ReadElementContentAsString("path", "")
                        descrizione = DcmTxtRdr.ReadElementContentAsString("descrizione", "")
                        ' CInt throws on non-numeric text, and Add throws on a repeated code;
                        ' either one ends the load through the Catch.
                        ServerPathDictionary.Add(CInt(codice), New String() {descrizione, path})
                        DcmTxtRdr.ReadEndElement()

                    End If

                Loop
            Catch ex As Exception

            End Try

            ' Because the Catch swallows every exception, the reader is always closed here once it
            ' has been opened.
            DcmTxtRdr.Close()
            DcmTxtRdr = Nothing
        End If

    End Sub
    Public Function GetExtension(ByVal Extension As CLSFW_PUBLICENUM.EnumFileType) As String
        ' IsDefined filters out integers cast to the enum that match no member, so they yield ""
        ' instead of a lookup. TEXT returns "TXT" with no dot.
        If [Enum].IsDefined(GetType(CLSFW_PUBLICENUM.EnumFileType), Extension) Then
            Return FileExtensionDictionary(Extension)
        Else
            Return ""
        End If

    End Function
    ''' <summary>
    ''' Returns a path relative to the application root; ROOT yields "", so combining it with the
    ''' root gives the root itself.
    ''' </summary>
    Public Function GetFixedFolder(ByVal FixedFolder As CLSFW_PUBLICENUM.EnumFixedPath) As String
        If [Enum].IsDefined(GetType(CLSFW_PUBLICENUM.EnumFixedPath), FixedFolder) Then
            Return FixedFolderDictionary(FixedFolder)
        Else
            Return ""
        End If

    End Function
    Public Function GetFileLocationDescription(ByVal FileLocation As CLSFW_PUBLICENUM.EnumFilesLocation) As String
        If [Enum].IsDefined(GetType(CLSFW_PUBLICENUM.EnumFilesLocation), FileLocation) Then
            Return FilesLocationDictionary(FileLocation)
        Else
            Return ""
        End If

    End Function
    Public Function GetSystemPathDescription(ByVal SystemPath As CLSFW_PUBLICENUM.EnumSystemPath) As String
        If [Enum].IsDefined(GetType(CLSFW_PUBLICENUM.EnumSystemPath), SystemPath) Then
            Return SystemPathDictionary(SystemPath)
        Else
            Return ""
        End If

    End Function


#Region "IDisposable Support"
    Private disposedValue As Boolean ' Per rilevare chiamate ridondanti

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' svuoto i dictionary
                FileExtensionDictionary.Clear()
                FilesLocationDictionary.Clear()
                FixedFolderDictionary.Clear()
                SystemPathDictionary.Clear()

            End If

            FileExtensionDictionary = Nothing
            FilesLocationDictionary = Nothing
            FixedFolderDictionary = Nothing
            SystemPathDictionary = Nothing
        End If
        Me.disposedValue = True
    End Sub

    ''' <summary>
    ''' Runs the managed-disposal path and tells the GC that no finalizer call is needed for this
    ''' object.
    ''' </summary>
    Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

    ''' <summary>
    ''' Returns element 0 of the stored pair, which is the descrizione read from the XML, not the
    ''' path.
    ''' </summary>
    Public Function GetServerFolder(ByVal ServerFolder As Integer) As String
        If ServerPathDictionary.ContainsKey(ServerFolder) Then
            Return ServerPathDictionary(ServerFolder)(0)
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' The array is sized from the key count, so an empty dictionary gives Keys(-1), which is a
    ''' zero-length array. The order follows dictionary enumeration.
    ''' </summary>
    Public Function GetServerValues() As Integer()
        Dim Keys(ServerPathDictionary.Keys.Count - 1) As Integer
        ' Coy in the key colection
        ServerPathDictionary.Keys.CopyTo(Keys, 0)
        Return Keys
    End Function

    ''' <summary>
    ''' Returns element 1 of the stored pair, which is the path text exactly as read from the XML.
    ''' </summary>
    Public Function GetServerPath(ByVal ServerFilePath As Integer) As String
        If ServerPathDictionary.ContainsKey(ServerFilePath) Then
            Return ServerPathDictionary(ServerFilePath)(1)
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Descriptions depend on the same cloud-mode branch as the folders; for example, CONFIG gives
    ''' "Configurazione" in cloud mode and "TMS\Userfile\Config" otherwise.
    ''' </summary>
    Public Function GetFixedFolderDescription(ByVal FixedFolder As CLSFW_PUBLICENUM.EnumFixedPath) As String
        If [Enum].IsDefined(GetType(CLSFW_PUBLICENUM.EnumFixedPath), FixedFolder) Then
            Return FixedFolderDescriptionDictionary(FixedFolder)
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Lists every drive the OS reports, including ones that are not ready, by root name such as
    ''' "C:\".
    ''' </summary>
    Public Function GetDriveNames() As String()

        Dim drivers As New List(Of String)
        ' Loop per ogni drivers installato
        For Each fsitem As DriveInfo In DriveInfo.GetDrives()
            drivers.Add(fsitem.Name)
        Next ' end of Drives
        GetDriveNames = drivers.ToArray
    End Function

    ''' <summary>
    ''' GetEnvironmentVariable returns Nothing when the variable is unset. Calling ToString on
    ''' Nothing then throws, and the Catch maps that to False, so cloud mode needs the variable to
    ''' be set and non-empty.
    ''' </summary>
    Private Function IsCloudModeOn() As Boolean
        Try
            Return System.Environment.GetEnvironmentVariable("CloudCustomerPath").ToString <> ""
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
