' Static helpers for the updater: INI access through the Win32 profile-string API, reading and
' writing appSettings entries in XML configuration files, recursive directory search, version
' lookup, semicolon-separated module files, and dated, numbered log files with retried appends.
' The methods keep no shared state, and each call opens, edits and saves its own file. Most XML
' helpers follow one convention: entries are add elements under the first appSettings element
' found, matched by their key attribute. Low-level failures are rethrown as a plain Exception with
' the original as inner exception.
Imports System.Xml
Imports System.Xml.XPath
Imports System.Reflection
Imports System.Text
Imports System.IO
Imports System.IO.StreamReader
Imports System.IO.StreamWriter

Public Class ConfigHelper
    Private Declare Auto Function GetPrivateProfileString Lib "kernel32.dll" Alias "GetPrivateProfileString" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Auto Function WritePrivateProfileString Lib "kernel32.dll" Alias "WritePrivateProfileString" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer


    Public Shared Function IniRead(ByVal Filename As String, ByVal Section As String, ByVal Key As String, Optional ByVal lpDefault As String = "", Optional ByVal bRaiseError As Boolean = False) As String

        Dim sBuffer As String
        Dim lRvalue As Integer
        Dim sMsg As String

        ' The API copies at most 254 characters plus the terminating null, so longer values come
        ' back cut short.
        sBuffer = New String(" "c, 255)

        ' The return value is the number of characters copied. A missing key with a non-empty
        ' lpDefault still returns the length of the default, so 0 only means nothing was copied.
        lRvalue = GetPrivateProfileString(Section, Key, lpDefault, sBuffer, sBuffer.Length, Filename)

        If lRvalue = 0 Then
            If bRaiseError = True Then
                If System.IO.File.Exists(Filename) = False Then
                    sMsg = "Impossibile trovare il file " & Filename
                Else
                    sMsg = "Impossibile eseguire l'operazione: la sezione o la chiave sono errate oppure l'accesso al file non è consentito"
                End If
                Throw New System.Exception(sMsg)
            End If
        End If

        Return (sBuffer.Substring(0, lRvalue))

    End Function

    ''' <summary>
    ''' Returns True when the API reports success. With bRaiseError False, a failure shows only as
    ''' False; with True, it throws a message that depends on whether the file exists.
    ''' </summary>
    Public Shared Function IniWrite(ByVal Filename As String, ByVal Section As String, ByVal Key As String, ByVal Value As String, Optional ByVal bRaiseError As Boolean = False) As Boolean
        Dim lRvalue As Integer
        Dim sMsg As String
        lRvalue = WritePrivateProfileString(Section, Key, Value, Filename)
        If lRvalue = 0 And bRaiseError = True Then
            If System.IO.File.Exists(Filename) = False Then
                sMsg = "Impossibile trovare il file " & Filename
            Else
                sMsg = "Impossibile eseguire l'operazione: accesso al file non consentito"
            End If
            Throw New System.Exception(sMsg)
        End If
        IniWrite = IIf(lRvalue = 0, False, True)
    End Function

    ''' <summary>
    ''' Every argument is checked before the INI is touched. Rejecting empty strings also keeps
    ''' Nothing from reaching the API, which would delete the key or section instead of writing it.
    ''' </summary>
    Public Shared Sub UpdateLandaTiaIni(ByVal file As String, ByVal section As String, ByVal key As String, ByVal Value As String)
        If Not System.IO.File.Exists(file) Then
            Throw New FileNotFoundException
        ElseIf String.IsNullOrEmpty(section) Then
            Throw New ArgumentNullException("section")
        ElseIf String.IsNullOrEmpty(key) Then
            Throw New ArgumentNullException("key")
        ElseIf String.IsNullOrEmpty(Value) Then
            Throw New ArgumentNullException("value")
        Else
            Try
                If WritePrivateProfileString(section, key, Value, file) = 0 Then
                    Throw New IOException("Impossibile eseguire l'operazione: accesso al file non consentito")
                End If
            Catch
                Throw
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes the VersioneApp key of the Setup section. Any failure, including the IOException
    ''' thrown here, is rethrown as a plain Exception with the same message and the original as
    ''' inner exception.
    ''' </summary>
    Public Shared Sub UpdateLandaTiaIniProgramVersion(ByVal file As String, ByVal version As String)
        If Not System.IO.File.Exists(file) Then
            Throw New FileNotFoundException
        ElseIf String.IsNullOrEmpty(version) Then
            Throw New ArgumentNullException("version")
        Else
            Try
                If WritePrivateProfileString("Setup", "VersioneApp", version, file) = 0 Then
                    Throw New IOException("Impossibile eseguire l'operazione: accesso al file non consentito")
                End If
            Catch ex As Exception
                Throw New Exception(ex.Message, ex)
            End Try
        End If
    End Sub

#Region "Gestione file di configurazione"
    ''' <summary>
    ''' Reads the running application's own configuration through ConfigurationManager, not a file
    ''' given by path; an absent key returns Nothing.
    ''' </summary>
    Public Shared Function ReadSetting(ByVal key As String) As String
        Return System.Configuration.ConfigurationManager.AppSettings(key)
    End Function

    ''' <summary>
    ''' Builds an XML declaration followed by a configuration root holding one empty appSettings
    ''' element, which WriteSetting and the readers look up.
    ''' </summary>
    Public Shared Sub CreateConfigFile(ByVal file As String)
        Dim xdoc As New XmlDocument
        Try
            Dim xdocd As XmlDeclaration = xdoc.CreateXmlDeclaration("1.0", "utf-8", Nothing)
            Dim xconf As XmlElement = xdoc.CreateElement("configuration")
            ' DocumentElement is still Nothing here, so the declaration becomes the first child
            ' and the root must be appended after it.
            xdoc.InsertBefore(xdocd, xdoc.DocumentElement)
            xdoc.AppendChild(xconf)
            Dim xAppSettings As XmlElement = xdoc.CreateElement("appSettings")
            xdoc.DocumentElement.PrependChild(xAppSettings)
            xdoc.Save(file)
        Catch ex As FileNotFoundException
            Throw New Exception(ex.Message, ex)
        Catch ex As XmlException
            Throw New Exception(ex.Message, ex)
        Catch ex As NullReferenceException
            Throw New Exception(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Edits the caller's XmlDocument in memory before saving, so the caller keeps the change even
    ''' if the save fails.
    ''' </summary>
    Public Shared Sub WriteSetting(ByVal key As String, ByVal value As String, ByVal xdoc As XmlDocument, ByVal xdocPath As String)
        Dim xd As XmlDocument = xdoc
        Dim xSea As XmlNode = xd.SelectSingleNode("//appSettings")
        If xSea Is Nothing Then
            Dim exp As New InvalidOperationException("appSettings section not found in config file.")
            Throw New Exception(exp.Message, exp)
        End If
        ' A key containing an apostrophe breaks the XPath expression and surfaces as the wrapped
        ' "Impossible to modify" exception.
        Try
            ' The relative path makes XPath search only the children of xSea.
            Dim elem As XmlElement = DirectCast(xSea.SelectSingleNode(String.Format("add[@key='{0}']", key)), XmlElement)
            ' An existing entry is updated in place, so this method never adds a second entry for
            ' a key it finds.
            If elem IsNot Nothing Then
                elem.SetAttribute("value", value)
            Else
                elem = xd.CreateElement("add")
                elem.SetAttribute("key", key)
                elem.SetAttribute("value", value)
                xSea.AppendChild(elem)
            End If
            xd.Save(xdocPath)
        Catch e As Exception
            Throw New Exception("Impossible to modify the config file.", e)
        End Try
    End Sub

    ''' <summary>
    ''' Creates the file when absent, updates or appends every entry, then saves once at the end, so
    ''' a failure before the save writes nothing.
    ''' </summary>
    Public Shared Sub WriteSetting(ByVal values As Dictionary(Of String, String), ByVal xdocPath As String)
        Dim xd As XmlDocument = Nothing
        If Not File.Exists(xdocPath) Then
            CreateConfigFile(xdocPath)
        End If
        ' Load errors occur outside the Try below and are not reworded as "Impossible to modify
        ' the config file".
        xd = LoadConfigDocument(xdocPath)
        Dim xSea As XmlNode = xd.SelectSingleNode("//appSettings")
        If xSea Is Nothing Then
            Dim exp As New InvalidOperationException("appSettings section not found in config file.")
            Throw New Exception(exp.Message, exp)
        End If
        Try
            Dim elem As XmlElement

            For Each k As String In values.Keys ' keys
                elem = DirectCast(xSea.SelectSingleNode(String.Format("add[@key='{0}']", k)), XmlElement)
                If elem IsNot Nothing Then
                    elem.SetAttribute("value", values.Item(k))
                Else
                    elem = xd.CreateElement("add")
                    elem.SetAttribute("key", k)
                    elem.SetAttribute("value", values.Item(k))
                    xSea.AppendChild(elem)
                End If
            Next
            xd.Save(xdocPath)
        Catch e As Exception
            Throw New Exception("Impossible to modify the config file.", e)
        End Try
    End Sub

    ''' <summary>
    ''' A missing appSettings element escapes as the InvalidOperationException itself, because only
    ''' NullReferenceException is caught.
    ''' </summary>
    Public Shared Sub RemoveSetting(ByVal key As String, ByVal xdoc As XmlDocument, ByVal xdocPath As String)
        Dim xd As XmlDocument = xdoc
        Dim xSea As XmlNode = xd.SelectSingleNode("//appSettings")
        Try
            If xSea Is Nothing Then
                Throw New InvalidOperationException("appSettings section not found in config file.")
            End If
            ' For an absent key, SelectSingleNode returns Nothing and RemoveChild fails with a
            ' NullReferenceException, which the catch below turns into the "does not exist"
            ' message.
            xSea.RemoveChild(xSea.SelectSingleNode(String.Format("add[@key='{0}']", key)))
            xd.Save(xdocPath)
        Catch e As NullReferenceException
            Throw New Exception(String.Format("The key {0} does not exist.", key), e)
        End Try
    End Sub

    Public Shared Function LoadConfigDocument(xdocPath As String) As XmlDocument
        Dim doc As XmlDocument = Nothing
        Try
            doc = New XmlDocument()
            ' Clearing XmlResolver stops the parser from fetching external DTDs or entities while
            ' loading.
            doc.XmlResolver = Nothing
            doc.Load(xdocPath)
            Return doc
        Catch ex As FileNotFoundException
            Throw New Exception("No configuration file found.", ex)
        End Try
    End Function

    ''' <summary>
    ''' A missing appSettings element, key or value attribute each ends as a NullReferenceException,
    ''' rethrown with the same message.
    ''' </summary>
    Public Shared Function ReadConfigFormFile(ByVal xmldocument As String, ByVal attributevalue As String) As String
        Dim xmldoc As New XmlDocument
        Dim elem As XmlElement
        Try
            xmldoc.XmlResolver = Nothing
            xmldoc.Load(xmldocument)
            Dim xSea As XmlNode = xmldoc.SelectSingleNode("//appSettings")
            elem = DirectCast(xSea.SelectSingleNode(String.Format("add[@key='{0}']", attributevalue)), XmlElement)

            Return elem.Attributes.Item("value").Value
        Catch ex As FileNotFoundException
            Throw New Exception(ex.Message, ex)
        Catch ex As XmlException
            Throw New Exception(ex.Message, ex)
        Catch ex As NullReferenceException
            Throw New Exception(ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' i counts keys already read, so attributes(i) names the key whose lookup failed; with keys A,
    ''' B, C and B missing, i is 1 and the message starts with B. A duplicate key in the list makes
    ''' d.Add throw an ArgumentException, which is not caught.
    ''' </summary>
    Public Shared Function ReadConfigFormFile(ByVal xmldocument As String, ByVal attributes As List(Of String)) As Dictionary(Of String, String)
        Dim xmldoc As New XmlDocument
        Dim d As New Dictionary(Of String, String)
        Dim elem As XmlElement = Nothing
        Dim i As Integer = 0
        Try
            xmldoc.XmlResolver = Nothing
            xmldoc.Load(xmldocument)
            Dim xSea As XmlNode = xmldoc.SelectSingleNode("//appSettings")
            For Each attv As String In attributes
                elem = DirectCast(xSea.SelectSingleNode(String.Format("add[@key='{0}']", attv)), XmlElement)
                d.Add(attv, elem.Attributes.Item("value").Value)
                i += 1
            Next
            Return d
        Catch ex As FileNotFoundException
            Throw New Exception(ex.Message, ex)
        Catch ex As XmlException
            Throw New Exception(ex.Message, ex)
        Catch ex As NullReferenceException
            Throw New Exception(attributes(i) + " " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Only the keys of the passed dictionary are used. Values are read into a new dictionary,
    ''' which replaces the caller's reference once every key is found; on failure the caller keeps
    ''' its old dictionary, which this method does not change.
    ''' </summary>
    Public Shared Sub ReadConfigFormFile(ByRef attributes As Dictionary(Of String, String), ByVal xmldocument As String)
        Dim xmldoc As New XmlDocument
        Dim elem As XmlElement = Nothing
        Dim i As Integer = 0
        ' Filling a separate dictionary avoids changing attributes while its Keys collection is
        ' being enumerated.
        Dim d As Dictionary(Of String, String) = New Dictionary(Of String, String)
        Try
            xmldoc.XmlResolver = Nothing
            xmldoc.Load(xmldocument)
            Dim xSea As XmlNode = xmldoc.SelectSingleNode("//appSettings")
            For Each s_attributes As String In attributes.Keys
                elem = DirectCast(xSea.SelectSingleNode(String.Format("add[@key='{0}']", s_attributes)), XmlElement)
                d.Add(s_attributes, elem.Attributes.Item("value").Value)
                i += 1
            Next
            attributes = d
        Catch ex As InvalidOperationException
            Throw New Exception(ex.Message, ex)
        Catch ex As FileNotFoundException
            Throw New Exception(ex.Message, ex)
        Catch ex As XmlException
            Throw New Exception(ex.Message, ex)
        Catch ex As NullReferenceException
            ' ElementAt(i) names the failing key, counted the same way as in the List overload.
            Throw New Exception(attributes.Keys.ElementAt(i) + " " + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Searches every add element in the whole document, not only those under appSettings, and
    ''' returns the first match or an empty string. An add element without a key attribute throws,
    ''' and the rethrown exception keeps only the message, not the original.
    ''' </summary>
    Public Shared Function ReadConfigFromFile(ByVal xmldocument As String, ByVal attributevalue As String) As String
        Dim xmldoc As New XmlDocument
        Try
            xmldoc.XmlResolver = Nothing
            xmldoc.Load(xmldocument)
            Dim elemList As XmlNodeList = xmldoc.GetElementsByTagName("add")
            For Each element As XmlNode In elemList
                If element.Attributes("key").Value = attributevalue Then
                    Return element.Attributes("value").Value
                End If
            Next
            Return ""
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function

    Public Shared Function GetAllDirectories(ByVal path As String, ByVal searchPattern As String) As DirectoryInfo()
        Return ConfigHelper.GetAllDirectories(New DirectoryInfo(path), searchPattern)
    End Function

    ''' <summary>
    ''' Returns every directory below dirInfo, at any depth, whose name matches searchPattern;
    ''' dirInfo itself is not included. Each match comes before its own descendants; for a root with
    ''' A matching and B not, where B holds a matching A2, the result is A, then A's matches, then
    ''' A2.
    ''' </summary>
    Public Shared Function GetAllDirectories(ByVal dirInfo As DirectoryInfo, ByVal searchPattern As String) As DirectoryInfo()
        If searchPattern = "" Then searchPattern = "*.*"

        Dim firstDirs As New ArrayList
        For Each d As DirectoryInfo In dirInfo.GetDirectories(searchPattern) ' Elenco delle directory che soddisfano il pattern della ricerca
            firstDirs.Add(d.FullName) ' Aggiungo alla lista delle directory da salvare
        Next
        Dim ris As New ArrayList
        ' All children are visited, regardless of the pattern, so matches nested under
        ' non-matching directories are still found.
        For Each subDir As DirectoryInfo In dirInfo.GetDirectories
            If firstDirs.Contains(subDir.FullName) Then
                ris.Add(subDir)
            End If
            ris.AddRange(GetAllDirectories(subDir, searchPattern))
        Next
        Return DirectCast(ris.ToArray(GetType(DirectoryInfo)), DirectoryInfo())
    End Function

    ''' <summary>
    ''' Restituisce l'numero di versione dell'applicazione
    ''' </summary>
    ''' <param name="name">file eseguibile dell'applicazione</param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Shared Function ReadAssemblyVersion(ByVal name As String) As String
        ' Reads the version from assembly metadata, so the file must be a .NET assembly; a native
        ' executable makes GetAssemblyName throw BadImageFormatException.
        Return AssemblyName.GetAssemblyName(name).Version.ToString
    End Function

    ''' <summary>
    ''' Restituisce il numero di versione del file
    ''' </summary>
    ''' <param name="name">file eseguibile dell'applicazione</param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Shared Function ReadFileVersion(ByVal name As String) As String
        ' Reads the Win32 file-version resource, which can differ from the assembly version
        ' returned by ReadAssemblyVersion.
        Return FileVersionInfo.GetVersionInfo(name).FileVersion
    End Function

    ''' <summary>
    ''' The file is decoded as ISO-8859-1, and each line keeps its second field, so "a;b;c" gives
    ''' "b". A line with no semicolon, including an empty line, throws IndexOutOfRangeException.
    ''' </summary>
    Public Shared Function ReadFromJalvotroModuleFile(ByVal modulefile As String) As List(Of String)
        Dim list As New List(Of String)
        Using sr As StreamReader = New StreamReader(modulefile, System.Text.Encoding.GetEncoding("iso-8859-1"))
            While Not sr.EndOfStream
                Dim line As String = sr.ReadLine()
                list.Add(line.Split(";"c)(1))
            End While
        End Using
        Return list
    End Function

    ''' <summary>
    ''' column is zero-based, so 0 gives the first field.
    ''' </summary>
    Public Shared Function ReadFromJalvotroModuleFile(ByVal modulefile As String, ByVal column As Integer) As List(Of String)
        Dim list As New List(Of String)
        Using sr As StreamReader = New StreamReader(modulefile, System.Text.Encoding.GetEncoding("iso-8859-1"))
            While Not sr.EndOfStream
                Dim line As String = sr.ReadLine()
                list.Add(line.Split(";"c)(column))
            End While
        End Using
        Return list
    End Function

    ''' <summary>
    ''' Appends values as one semicolon-joined line, the format the readers split again; a value
    ''' that itself contains a semicolon shifts the later columns when read back. File.Create
    ''' returns an open stream, which is disposed at once so the StreamWriter can open the file.
    ''' </summary>
    Public Shared Sub WriteJalvotroModuleFile(ByVal modulefile As String, ByVal values As String())
        If Not System.IO.File.Exists(modulefile) Then
            System.IO.File.Create(modulefile).Dispose()
        End If

        Using sw As StreamWriter = New StreamWriter(modulefile, True)
            sw.WriteLine(String.Join(";", values))
        End Using
    End Sub

#End Region

#Region "Log File"

    ''' <summary>
    ''' Returns the first free log name for today, counting from 1; with Log_ddMMyyyy_1_.txt and _2_
    ''' present, it parses 1, tries 2, parses 2 and returns _3_. A gap in the numbering stops the
    ''' search at the gap, and strLogFilePath is concatenated directly, so it must end with a path
    ''' separator to name a folder.
    ''' </summary>
    Public Shared Function UpFileName(ByVal strLogFilePath As String) As String
        Dim newMaxName As Integer
        Dim fileName As String
        fileName = strLogFilePath & "Log_" & (Now.Date.ToString("ddMMyyyy") + ("_" & (newMaxName + 1) & "_.txt"))
        Do While File.Exists(fileName)
            Dim value As String = fileName
            ' Field 2 is counted from the end of strLogFilePath, so it is always the counter.
            newMaxName = Int32.Parse((value.Substring(strLogFilePath.Length).Split("_"c)(2)))
            fileName = strLogFilePath & "Log_" & Now.Date.ToString("ddMMyyyy") + ("_" & (newMaxName + 1) & "_.txt")
        Loop
        Return fileName
    End Function

    ''' <summary>
    ''' Returns the last file in today's unbroken run of numbered logs; with _1_ and _2_ present it
    ''' returns _2_. Counter 1 is returned even when that file does not exist.
    ''' </summary>
    Public Shared Function MaxFileName(ByVal strLogFilePath As String) As String
        Dim newMaxName As Integer
        newMaxName = 1
        Dim fileName As String
        fileName = strLogFilePath & "Log_" & Now.Date.ToString("ddMMyyyy") & "_" & newMaxName & "_.txt"

        Dim newFileName As String
        newFileName = strLogFilePath & "Log_" & Now.Date.ToString("ddMMyyyy") & "_" & newMaxName + 1 & "_.txt"

        ' newFileName looks one number ahead, so the loop stops with fileName on the last existing
        ' file.
        While File.Exists(newFileName)
            newMaxName = newMaxName + 1
            fileName = strLogFilePath & "Log_" & Now.Date.ToString("ddMMyyyy") & "_" & newMaxName & "_.txt"

            newFileName = strLogFilePath & "Log_" & Now.Date.ToString("ddMMyyyy") & "_" & newMaxName + 1 & "_.txt"
        End While

        Return fileName
    End Function

    Public Shared Sub writeLog(ByVal strMessage As String, ByVal strLogFile As String)
        writeTxtFile(strMessage, strLogFile)
    End Sub

    Public Shared Sub writeErrorLog(ByVal strMessage As String, ByVal ex As String, ByVal strLogFile As String)
        writeTxtFile("Errore - " + strMessage + " Possibilil cause: " + vbCrLf + ex, strLogFile)
    End Sub

    ''' <summary>
    ''' Opens the log for exclusive appending, creating it if needed, so concurrent writers fail
    ''' instead of interleaving. Each failure is retried after 100 ms, up to 20 attempts (about two
    ''' seconds), after which the message is dropped without an exception.
    ''' </summary>
    Private Shared Sub writeTxtFile(ByVal strMessage As String, ByVal strLogFile As String)
        Dim exitWhile As Boolean = False
        Dim tryTimes As Integer = 0
        While Not exitWhile
            Try
                Using fs As FileStream = New FileStream(strLogFile, FileMode.Append, FileAccess.Write, FileShare.None)
                    Using sw As StreamWriter = New StreamWriter(fs)
                        ' Each line is stamped with the time of day only; the date comes from the
                        ' file names built by UpFileName and MaxFileName.
                        sw.WriteLine(Now.ToString("HH.mm.ss") + " - " + strMessage)
                    End Using
                End Using
                exitWhile = True
            Catch
                tryTimes += 1
                exitWhile = (tryTimes = 20)
                System.Threading.Thread.Sleep(100)
            End Try
        End While
    End Sub

    ''' <summary>
    ''' Uses the same exclusive-append retry as writeTxtFile and writes each entry as a tab-indented
    ''' line with no timestamp. A Nothing list fails inside the Try and, like any other failure, is
    ''' retried and then dropped.
    ''' </summary>
    Public Shared Sub writeListTxtFile(ByVal strLogFile As String, ByVal array As List(Of String))
        Dim exitWhile As Boolean = False
        Dim tryTimes As Integer = 0
        While Not exitWhile
            Try
                Using fs As New FileStream(strLogFile, FileMode.Append, FileAccess.Write, FileShare.None)
                    Using sw As New StreamWriter(fs)
                        For Each s As String In array
                            sw.WriteLine(vbTab + " - " + s)
                        Next
                    End Using
                End Using
                exitWhile = True
            Catch
                tryTimes += 1
                exitWhile = (tryTimes = 20)
                System.Threading.Thread.Sleep(100)
            End Try
        End While
    End Sub

#End Region

End Class
