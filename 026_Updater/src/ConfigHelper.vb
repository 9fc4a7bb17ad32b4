Imports System
Imports System.Diagnostics
Imports System.IO
Imports System.Text
Imports System.Xml

Public Class ConfigHelper
    'Api win32 per leggere i file di configurazione .ini
    Private Declare Auto Function GetPrivateProfileString Lib "kernel32.dll" ( _
        ByVal lpApplicationName As String, _
        ByVal lpKeyName As String, _
        ByVal lpDefault As String, _
        ByVal lpReturnedString As String, _
        ByVal nSize As Integer, _
        ByVal lpFileName As String) As Integer

    'Api win32 per creare e scrivere attraverso .ini
    Private Declare Auto Function WritePrivateProfileString Lib "kernel32.dll" ( _
        ByVal lpApplicationName As String, _
        ByVal lpKeyName As String, _
        ByVal lpString As String, _
        ByVal lpFileName As String) As Integer


    ''' <summary>
    ''' Reads a value through the Win32 INI API. With bRaiseError False a failed read returns ""
    ''' instead of throwing.
    ''' </summary>
    Public Shared Function IniRead(Filename As String, Section As String, Key As String, _
           Optional lpDefault As String = "", Optional bRaiseError As _
           Boolean = False) As String

        Dim ret As Integer
        ' The API writes at most nSize - 1 characters plus a terminator, so values longer than 254
        ' characters come back cut to 254.
        Dim sRet As String = New String(" "c, 255)
        ret = GetPrivateProfileString(Section, Key, lpDefault, sRet, sRet.Length, _
              Filename)
        ' ret is 0 only when nothing was copied. With a non-empty lpDefault a missing key returns
        ' the default and never throws.
        If ret = 0 And bRaiseError Then
            Dim sMsgErr As String
            If File.Exists(Filename) = False Then
                sMsgErr = "Impossibile trovare il file " & Filename
            Else
                sMsgErr = "Impossibile eseguire l'operazione: la sezione o la " & _
                          "chiave sono errate oppure l'accesso al file non " & _
                          "è consentito"
            End If
            Throw New Exception(sMsgErr)
        Else
            ' ret counts the copied characters without the terminator. For "abc", ret = 3 and the
            ' padding spaces are dropped.
            Return sRet.Substring(0, ret)
        End If
    End Function

    Public Shared Function IniWrite(Filename As String, Section As String, Key As String, _
        Value As String, Optional bRaiseError As Boolean = False) As Boolean

        Dim ret As Integer
        ret = WritePrivateProfileString(Section, Key, Value, Filename)
        ' The API returns 0 on failure. The existence check only chooses the message.
        If ret = 0 And bRaiseError Then
            Dim sMsgErr As String
            If File.Exists(Filename) = False Then
                sMsgErr = "Impossibile trovare il file " & Filename
            Else
                sMsgErr = "Impossibile eseguire l'operazione: accesso al file " & _
                          "non consentito"
            End If
            Throw New Exception(sMsgErr)
        End If
        ' False is returned only when the write failed and bRaiseError is False.
        Return IIf(ret = 0, False, True)
    End Function

    ''' <summary>
    ''' Aggiorna il file LANDATIA.INI relativo al computer corrente.
    ''' </summary>
    ''' <param name="file">Percorso del file da aggiornare.</param>
    ''' <param name="section">Sezione del file da aggiornare.</param>
    ''' <param name="key">Chiave da aggiornare.</param>
    ''' <param name="Value">Valore da inserire.</param>
    Public Shared Sub UpdateLandaTiaIni(file As String, section As String, key As String, _
                                       Value As String)
        If Not IO.File.Exists(file) Then
            Throw New IO.FileNotFoundException
        End If
        If String.IsNullOrEmpty(section) Then
            Throw New ArgumentNullException("section")
        End If
        If String.IsNullOrEmpty(key) Then
            Throw New ArgumentNullException("key")
        End If
        ' Rejecting a null Value also keeps the API from deleting the key, which it does when
        ' lpString is null. An empty value cannot be written through this method.
        If String.IsNullOrEmpty(Value) Then
            Throw New ArgumentNullException("value")
        End If
        ' The API signals failure through its return value, not by throwing.
        Try
            If WritePrivateProfileString(section, key, Value, file) = 0 Then
                Throw New IOException("Impossibile eseguire l'operazione: accesso al file non consentito")
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Aggiorna la versione dell'app Jalvotro a cui è stata effettuata la migrazione nel
    ''' file LANDATIA.ini relativo al computer corrente.
    ''' </summary>
    ''' <param name="file">Path del file da aggiornare.</param>
    ''' <param name="version">Numero di versione da scrivere.</param>
    Public Shared Sub UpdateLandaTiaIniProgramVersion(file As String, version As String)
        If Not IO.File.Exists(file) Then
            Throw New IO.FileNotFoundException
        End If

        If String.IsNullOrEmpty(version) Then
            Throw New ArgumentNullException("version")
        End If

        Try
            Dim _setup As String = "Setup"
            Dim _versioneApp As String = "VersioneApp"
            If WritePrivateProfileString(_setup, _versioneApp, version, file) = 0 Then
                Throw New IOException("Impossibile eseguire l'operazione: accesso al file non consentito")
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Restituisce il valore di una chiave del file di configurazionr
    ''' </summary>
    ''' <param name="key">Chiave da ritornare</param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Shared Function ReadSetting(key As String) As String
        ' Reads appSettings of the running executable's own .config, not the files handled below.
        ' A missing key gives Nothing.
        Return System.Configuration.ConfigurationManager.AppSettings(key)
    End Function

    ''' <summary>
    ''' Crea un file di configurazione senza chiavi
    ''' </summary>
    ''' <param name="file">Path del file da creare</param>
    ''' <remarks></remarks>
    Public Shared Sub CreateConfigFile(file As String)
        Dim xmlDoc As New XmlDocument()
        ' Access-denied and missing-directory errors are not in the caught list and reach the
        ' caller unwrapped. An existing file at this path is overwritten.
        Try

            Dim xmlDeclaration As XmlDeclaration = xmlDoc.CreateXmlDeclaration("1.0", "utf-8", Nothing)
            Dim rootNode As XmlElement = xmlDoc.CreateElement("configuration")
            ' With no root yet DocumentElement is Nothing, so the declaration is appended as the
            ' first node. It must be added before the root so that it precedes configuration in
            ' the saved file.
            xmlDoc.InsertBefore(xmlDeclaration, xmlDoc.DocumentElement)
            xmlDoc.AppendChild(rootNode)

            'Create xml app settings element.
            Dim xmlAppSettings As XmlElement = xmlDoc.CreateElement("appSettings")
            'Add new element to xml document.
            xmlDoc.DocumentElement.PrependChild(xmlAppSettings)
            'Save updated configuration file.
            xmlDoc.Save(file)
        Catch ex As FileNotFoundException
            Throw New Exception(ex.Message, ex)
        Catch ex As XmlException
            Throw New Exception(ex.Message, ex)
        Catch ex As NullReferenceException
            Throw New Exception(ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Aggiunge una chiave<->valore al file di configurazione
    ''' </summary>
    ''' <param name="key">Chiave da inserire</param>
    ''' <param name="value">Valore da inserire</param>
    ''' <param name="xdoc">Oggetto XmlDocument</param>
    ''' <param name="xdocPath">Nome esteso del file</param>
    Public Shared Sub WriteSetting(key As String, value As String, xdoc As XmlDocument, xdocPath As String)
        'Obtain app settings section.
        Dim _document As XmlDocument = xdoc
        ' The caller's document is changed in place and then saved to xdocPath, which need not be
        ' the path it was loaded from.
        Dim xmlAppSettings As XmlNode = _document.SelectSingleNode("//appSettings")
        'If the app settings information could not be found exit method.
        If xmlAppSettings Is Nothing Then
            ' This is raised outside the Try, so it does not get the "Impossible to modify"
            ' message.
            Dim ex As New InvalidOperationException("appSettings section not found in config file.")
            Throw New Exception(ex.Message, ex)

        End If
        ' The relative path matches only the add elements under appSettings. A key containing an
        ' apostrophe makes the expression invalid and ends in the wrapper below.
        Try
            'Create xml element to store add key/value.
            Dim xmlElement As XmlElement = DirectCast(xmlAppSettings.SelectSingleNode(String.Format("add[@key='{0}']", key)), XmlElement)
            'If key already exists in app settings then update value, else add.
            If xmlElement IsNot Nothing Then
                xmlElement.SetAttribute("value", value)
            Else
                xmlElement = _document.CreateElement("add")
                xmlElement.SetAttribute("key", key)
                xmlElement.SetAttribute("value", value)
                xmlAppSettings.AppendChild(xmlElement)
            End If
            'Save updated configuration file.
            _document.Save(xdocPath)
        Catch ex As Exception
            Throw New Exception("Impossible to modify the config file.", ex)

        End Try
    End Sub

    ''' <summary>
    ''' Aggiorna o inserisce delle chiave<->valore all'interno del file di configurazione
    ''' </summary>
    ''' <param name="values">Dictionary di chiave<->valore da inserire</param>
    ''' <param name="xdocPath">Oggetto XmlDocument</param>
    Public Shared Sub WriteSetting(values As Dictionary(Of String, String), xdocPath As String)
        'Obtain app settings section.
        Dim _document As XmlDocument = Nothing
        ' A missing file is first created with an empty appSettings section, so the first save of
        ' a new settings file can proceed.
        If Not System.IO.File.Exists(xdocPath) Then
            CreateConfigFile(xdocPath)
        End If
        _document = LoadConfigDocument(xdocPath)
        Dim xmlAppSettings As XmlNode = _document.SelectSingleNode("//appSettings")
        If xmlAppSettings Is Nothing Then
            Dim ex As New InvalidOperationException("appSettings section not found in config file.")
            Throw New Exception(ex.Message, ex)
        End If
        ' All keys are applied in memory and saved once, so a failure before Save leaves the file
        ' unchanged. An empty dictionary still rewrites the file.
        Try
            'Create xml element to store add key/value.

            For Each key As String In values.Keys
                Dim xmlElement As XmlElement = DirectCast(xmlAppSettings.SelectSingleNode(String.Format("add[@key='{0}']", key)), XmlElement)
                'If key already exists in app settings then update value, else add.
                If xmlElement IsNot Nothing Then
                    xmlElement.SetAttribute("value", values.Item(key))
                Else
                    xmlElement = _document.CreateElement("add")
                    xmlElement.SetAttribute("key", key)
                    xmlElement.SetAttribute("value", values.Item(key))
                    xmlAppSettings.AppendChild(xmlElement)
                End If
            Next

            'Save updated configuration file.
            _document.Save(xdocPath)
        Catch ex As Exception
            Throw New Exception("Impossible to modify the config file.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Elimina una certa chiave dal file di configurazione
    ''' </summary>
    ''' <param name="key">Chiave da eliminare</param>
    ''' <param name="xdoc">Oggetto XmlDocument</param>
    ''' <param name="xdocPath">>Nome esteso del file</param>
    Public Shared Sub RemoveSetting(key As String, xdoc As XmlDocument, xdocPath As String)
        Dim _document As XmlDocument = xdoc
        'Obtain app settings section.
        Dim xmlAppSettings As XmlNode = _document.SelectSingleNode("//appSettings")
        ' The file is saved only after the element is removed, so an absent key leaves it
        ' untouched. The InvalidOperationException is not caught here and reaches the caller as
        ' is.
        Try
            'If app settings section is not found then throw an error message.
            If xmlAppSettings Is Nothing Then
                Throw New InvalidOperationException("appSettings section not found in config file.")
            Else
                'Remove key from app settings then save updated configuration file.
                xmlAppSettings.RemoveChild(xmlAppSettings.SelectSingleNode(String.Format("add[@key='{0}']", key)))
                _document.Save(xdocPath)
            End If
        Catch ex As NullReferenceException
            Throw New Exception(String.Format("The key {0} does not exist.", key), ex)

        End Try


    End Sub

    ''' <summary>
    ''' Restituisce l'oggetto XmlDocument relativo al file di configurazione
    ''' </summary>
    ''' <param name="xdocPath">Nome esteso del file</param>
    ''' <returns>XmlDocument</returns>
    Public Shared Function LoadConfigDocument(xdocPath As String) As XmlDocument
        Dim doc As XmlDocument = Nothing
        ' Only a missing file is rewrapped. Malformed XML and a missing directory propagate with
        ' their own types.
        Try
            doc = New XmlDocument()
            doc.Load(xdocPath)
            Return doc
        Catch ex As FileNotFoundException
            Throw New Exception("No configuration file found.", ex)
        End Try
    End Function

    ''' <summary>
    ''' Restituisce un valore di una chiave ricercata
    ''' </summary>
    ''' <param name="xmldocument">>Nome esteso del file</param>
    ''' <param name="attributevalue">Chiave alla quale è associato il valore da leggere</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ReadConfigFormFile(xmldocument As String, attributevalue As String) As String
        Dim doc As New XmlDocument()
        ' A missing appSettings section, key or value attribute all end in the
        ' NullReferenceException wrapper; no default is returned.
        Try
            doc.Load(xmldocument)
            Dim xmlAppSettings As XmlNode = doc.SelectSingleNode("//appSettings")
            Dim xmlElement As XmlElement = DirectCast(xmlAppSettings.SelectSingleNode(String.Format("add[@key='{0}']", attributevalue)), XmlElement)
            Return xmlElement.Attributes("value").Value
        Catch ex As FileNotFoundException
            Throw New Exception(ex.Message, ex)
        Catch ex As XmlException
            Throw New Exception(ex.Message, ex)
        Catch ex As NullReferenceException
            Throw New Exception(ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Restituisce una Dictionary di chiave<->Valore con le chiavi specificate
    ''' </summary>
    ''' <param name="xmldocument"> Nome esteso del file</param>
    ''' <param name="attributes">List Generic di stringhe con le chiavi da leggere </param>
    ''' <returns>Dictionary di chiave<->Valore</returns>
    ''' <remarks></remarks>
    Public Shared Function ReadConfigFormFile(xmldocument As String, attributes As List(Of String)) As Dictionary(Of String, String)
        Dim doc As New XmlDocument()
        Dim dictValues As New Dictionary(Of String, String)
        Dim xmlElement As XmlElement = Nothing
        ' i is the index of the key being read, so the error below names the first missing key.
        Dim i As Integer = 0

        Try
            doc.Load(xmldocument)
            Dim xmlAppSettings As XmlNode = doc.SelectSingleNode("//appSettings")
            For Each key As String In attributes
                xmlElement = DirectCast(xmlAppSettings.SelectSingleNode(String.Format("add[@key='{0}']", key)), XmlElement)
                ' A key listed twice makes Add throw ArgumentException, which is not among the
                ' handled types.
                dictValues.Add(key, xmlElement.Attributes("value").Value)
                i += 1
            Next key

            Return dictValues
        Catch ex As FileNotFoundException
            Throw New Exception(ex.Message, ex)
        Catch ex As XmlException
            Throw New Exception(ex.Message, ex)
        Catch ex As NullReferenceException
            Throw New Exception(attributes(i) + " " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Restituisce i valori delle chiavi all'interno della dictionary
    ''' </summary>
    ''' <param name="attributes">Dictionary di chiave<->Valore</param>
    ''' <param name="xmldocument">Nome esteso del file</param>
    ''' <remarks></remarks>
    Public Shared Sub ReadConfigFormFile(ByRef attributes As Dictionary(Of String, String), xmldocument As String)
        Dim doc As New XmlDocument()
        Dim xmlElement As XmlElement = Nothing
        Dim j As Integer = 0
        ' Results go to a new dictionary that replaces the caller's only after every key was read,
        ' so on failure the caller keeps its old dictionary. Only the input's keys are used; its
        ' values are discarded.
        Dim values As New Dictionary(Of String, String)

        Try
            doc.Load(xmldocument)
            Dim xmlAppSettings As XmlNode = doc.SelectSingleNode("//appSettings")

            For Each key As String In attributes.Keys
                xmlElement = DirectCast(xmlAppSettings.SelectSingleNode(String.Format("add[@key='{0}']", key)), XmlElement)
                values.Add(key, xmlElement.Attributes("value").Value)
                j += 1
            Next key

            attributes = values
        Catch ex As InvalidOperationException
            Throw New Exception(ex.Message, ex)
        Catch ex As FileNotFoundException
            Throw New Exception(ex.Message, ex)
        Catch ex As XmlException
            Throw New Exception(ex.Message, ex)
        Catch ex As NullReferenceException
            Throw New Exception(attributes.Keys.ElementAt(j) + " " + ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Legge e restituisce il valore relativo alla chiave da un file di configurazione.
    ''' </summary>
    ''' <param name="xmldocument"> Percorso del file da cui prendere la configurazione.</param>
    ''' <param name="attributevalue">Chiave da leggere.</param>
    ''' <returns>Stringa contenente il valore della chiave richiesta.</returns>
    ''' <remarks>Sollevo ed eccezione perchè il file di xml non esiste.</remarks>
    ''' <exception cref="Exception"></exception>
    Public Shared Function ReadConfigFromFile(xmldocument As String, _
                                              attributevalue As String) As String

        ' Every add element in the file is scanned and the first match wins. A missing key returns
        ' "" instead of throwing.
        Dim xmlDoc As New XmlDocument()
        Try
            'apre il file xml
            xmlDoc.Load(xmldocument)
            'preleva tutti gli elementi add
            Dim list As XmlNodeList = xmlDoc.GetElementsByTagName("add")
            'scorre la lista degli elementi
            For Each node As XmlNode In list
                'se l'attributo è uguale a quello ricercato 
                If node.Attributes("key").Value = attributevalue Then
                    'ritorna il suo valore
                    Return node.Attributes("value").Value
                End If
            Next node
            Return ""
        Catch ex As Exception
            ' Only the message is kept; the original exception and its type are not passed on. An
            ' add element without a key attribute also ends here.
            Throw New Exception(ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Obtains all of the sub-directories of the parameter-specified directory.
    ''' </summary>
    ''' <param name="path"></param>
    ''' <returns>An array of DirectoryInfo objects containing all sub-directories of thepath parameter</returns>
    ''' <remarks>
    ''' Date    : 01-12-2004
    ''' Comments: Passing a path value of C:\; will return both Windows and Program Files directories, while
    '''           a path of either directory will only return found sub-directories.
    ''' </remarks>
    Public Shared Function GetAllDirectories(ByVal path As String, searchPattern As String) As DirectoryInfo()
        Return GetAllDirectories(New DirectoryInfo(path), searchPattern)
    End Function

    ''' <summary>
    ''' Every subdirectory is descended into whether or not it matches, but only matches are
    ''' returned, each before its own descendants. With pattern "bin", every folder named bin at any
    ''' depth is returned. Nothing or "" means "*.*". An unreadable directory throws and aborts the
    ''' whole scan.
    ''' </summary>
    Public Shared Function GetAllDirectories(ByVal dirInfo As DirectoryInfo, searchPattern As String) As DirectoryInfo()
        If (searchPattern = "") Then
            searchPattern = "*.*"
        End If

        Dim ExArray As New ArrayList
        For Each dir As DirectoryInfo In dirInfo.GetDirectories(searchPattern)
            ExArray.Add(dir.FullName)
        Next

        Dim retArray As New ArrayList
        For Each dir As DirectoryInfo In dirInfo.GetDirectories()
            If (ExArray.Contains(dir.FullName)) Then
                retArray.Add(dir)
            End If
            retArray.AddRange(GetAllDirectories(dir, searchPattern))
        Next

        Return CType(retArray.ToArray(GetType(DirectoryInfo)), DirectoryInfo())
    End Function

    ''' <summary>
    ''' The file must be a managed assembly. This is its metadata version, which can differ from the
    ''' file version resource read below.
    ''' </summary>
    Public Shared Function ReadAssemblyVersion(ByVal name As String) As String
        Return System.Reflection.AssemblyName.GetAssemblyName(name).Version.ToString()
    End Function

    Public Shared Function ReadFileVersion(ByVal name As String) As String
        Return System.Diagnostics.FileVersionInfo.GetVersionInfo(name).FileVersion
    End Function

    ''' <summary>
    ''' Legge e restituisce i record all'interno di un file in formato moduli
    ''' </summary>
    ''' <param name="modulefile">File moduli da leggere</param>
    ''' <returns>>List Generic di record in moduli</returns>
    ''' <remarks></remarks>
    Public Shared Function ReadFromJalvotroModuleFile(modulefile As String) As List(Of String)
        Dim lista As New List(Of String)
        ' Lines are decoded as ISO-8859-1. Field 1 is the second field, so "A01;Vendite" gives
        ' "Vendite". A blank line or one without ";" throws IndexOutOfRangeException.
        Using sR As New System.IO.StreamReader(modulefile, System.Text.Encoding.GetEncoding("iso-8859-1"))
            Do Until sR.EndOfStream = True
                lista.Add(sR.ReadLine.Split(";")(1))
            Loop
        End Using
        Return lista
    End Function

    ''' <summary>
    ''' Legge e restituisce i record all'interno di un file in formato moduli all'interno della colonna scelta
    ''' </summary>
    ''' <param name="modulefile">File moduli da leggere</param>
    ''' <returns>>List Generic di record in moduli</returns>
    ''' <remarks>Il file ha una struttura per riga: Codice;Contenuto</remarks>
    Public Shared Function ReadFromJalvotroModuleFile(modulefile As String, column As Integer) As List(Of String)
        Dim lista As New List(Of String)
        Using sR As New System.IO.StreamReader(modulefile, System.Text.Encoding.GetEncoding("iso-8859-1"))
            Do Until sR.EndOfStream = True
                ' column is zero-based. A line with fewer fields throws.
                lista.Add(sR.ReadLine.Split(";")(column))
            Loop
        End Using
        Return lista
    End Function

    ''' <summary>
    ''' Scrive un record su un file in formato moduli
    ''' </summary>
    ''' <param name="modulefile">File moduli in cui scrivere</param>
    ''' <param name="values">Valori del record in moduli</param>
    ''' <remarks></remarks>
    Public Shared Sub WriteJalvotroModuleFile(modulefile As String, values As String())

        If Not IO.File.Exists(modulefile) Then
            IO.File.Create(modulefile).Dispose()
        End If
        Using sw As New System.IO.StreamWriter(modulefile, True)
            ' Values are joined with ";" and appended as one line. Nothing writes an empty line.
            sw.WriteLine(String.Join(";", If(values, New String() {})))
        End Using
    End Sub
#Region "Proprietà Log"


    ''' <summary>
    ''' Aggiorna il Nome del file di log nelle ore peak unicizzando il nome con auto-incremento
    ''' </summary>
    ''' <param name="strLogFilePath">Path del file di log</param>
    ''' <returns>Nome del file di log</returns>
    ''' <remarks></remarks>
    Public Shared Function UpFileName(ByVal strLogFilePath As String) As String
        Dim iLog As Integer
        ' strLogFilePath is concatenated as is, so it must end with a separator. Numbering starts
        ' at 1.
        Dim strNameFile As String = strLogFilePath + "Log_" + Now.Date.ToString("ddMMyyyy") + "_" + (iLog + 1).ToString + "_.txt"

        While (File.Exists(strNameFile))
            ' The number is read back as the third "_" field after strLogFilePath. With _1_ and _2_
            ' present, the loop ends on Log_ddMMyyyy_3_.txt, the first free name.
            iLog = Integer.Parse(strNameFile.Substring(strLogFilePath.Length).Split("_")(2))
            strNameFile = strLogFilePath + "Log_" + Now.Date.ToString("ddMMyyyy") + "_" + (iLog + 1).ToString + "_.txt"
        End While
        Return strNameFile
    End Function

    ''' <summary>
    ''' Aggiorna il Nome del file di log nelle ore di night unicizzando il nome con auto-incremento
    ''' </summary>
    ''' <param name="strLogFilePath">Path del file di log</param>
    ''' <returns>Nome del file di log</returns>
    ''' <remarks></remarks>
    Public Shared Function MaxFileName(ByVal strLogFilePath As String) As String
        ' This returns the last file of the unbroken run from 1, so new lines keep going into it.
        ' With _1_ and _2_ present it returns _2_. With none it returns _1_, not yet created. With
        ' only _1_ and _3_ it stops at _1_.
        Dim iLog As Integer = 1
        Dim strNameFile As String = strLogFilePath + "Log_" + Now.Date.ToString("ddMMyyyy") + "_" + iLog.ToString + "_.txt"
        Dim strNameLogNext As String = ""
        strNameLogNext = strLogFilePath + "Log_" + Now.Date.ToString("ddMMyyyy") + "_" + (iLog + 1).ToString + "_.txt"
        While (True)
            If File.Exists(strNameLogNext) Then
                iLog = iLog + 1
                strNameFile = strLogFilePath + "Log_" + Now.Date.ToString("ddMMyyyy") + "_" + (iLog).ToString + "_.txt"
                strNameLogNext = strLogFilePath + "Log_" + Now.Date.ToString("ddMMyyyy") + "_" + (iLog + 1).ToString + "_.txt"
            Else
                Exit While
            End If
        End While

        Return strNameFile
    End Function

#End Region

    ''' <summary>
    ''' Scrive un messaggio sul file di log
    ''' </summary>
    ''' <param name="strMessage">Messaggio da scrivere</param>
    ''' <param name="strLogFile">File di log</param>
    ''' <remarks></remarks>
    Public Shared Sub writeLog(ByVal strMessage As String, ByVal strLogFile As String)
        writeTxtFile(strMessage, strLogFile)
    End Sub

    ''' <summary>
    ''' Scrive sul file di log in caso di errore e più informazioni possibile
    ''' </summary>
    ''' <param name="strMessage">Messaggio da scrivere</param>
    ''' <param name="ex">Eccezione generata</param>
    ''' <param name="strLogFile">File di log</param>
    ''' <remarks></remarks>
    Public Shared Sub writeErrorLog(ByVal strMessage As String, ex As String, ByVal strLogFile As String)
        writeTxtFile("Errore - " & strMessage & " Possibilil cause: " + vbCrLf + ex, strLogFile)
    End Sub

    ''' <summary>
    ''' Scrive la stringa passata come parametro su file txt
    ''' </summary>
    ''' <param name="strMessage">Testo da scrivere sul file</param>
    ''' <param name="strLogFile">Nome completo del file di Log</param>
    ''' <remarks></remarks>
    Private Shared Sub writeTxtFile(ByVal strMessage As String, ByVal strLogFile As String)
        ' FileShare.None locks the file, so concurrent writers fail and retry every 100 ms. After
        ' 20 failed attempts, about 2 seconds, the message is dropped without an error. Any
        ' exception, including a bad path, is retried the same way.
        Dim bWrite As Boolean = False
        Dim iTentativi As Integer = 0
        While (bWrite = False)
            Try
                ' FileMode.Append creates the file if it is missing.
                Using f_stream As FileStream = New FileStream(strLogFile, FileMode.Append, FileAccess.Write, FileShare.None)
                    Using stream_Writer As StreamWriter = New StreamWriter(f_stream)
                        stream_Writer.WriteLine(Now.ToString("HH.mm.ss") + " - " + strMessage)
                    End Using
                End Using
                bWrite = True
            Catch
                iTentativi += 1
                bWrite = IIf(iTentativi = 20, True, False)
                System.Threading.Thread.Sleep(100)
            End Try
        End While
    End Sub

    ''' <summary>
    ''' The whole list is written in one open, so its lines stay together. Items carry a tab and " -
    ''' " but no time. An empty list only creates the file. Retries follow the same rule as
    ''' writeTxtFile.
    ''' </summary>
    Public Shared Sub writeListTxtFile(ByVal strLogFile As String, ByVal array As List(Of String))
        Dim bWrite As Boolean = False
        Dim iTentativi As Integer = 0
        While (bWrite = False)
            Try
                Using f_stream As FileStream = New FileStream(strLogFile, FileMode.Append, FileAccess.Write, FileShare.None)
                    Using stream_Writer As StreamWriter = New StreamWriter(f_stream)
                        For Each r As String In array
                            stream_Writer.WriteLine(vbTab + " - " + r)
                        Next
                    End Using
                End Using
                bWrite = True
            Catch ex As Exception
                iTentativi += 1
                bWrite = IIf(iTentativi = 20, True, False)
                System.Threading.Thread.Sleep(100)
            End Try
        End While
    End Sub


End Class
