Imports System.IO
Imports CommandLine
Imports Newtonsoft.Json
Imports SolraDex.AlyCE.InstallationUtilities.Base
Imports SolraDex.AlyCE.Shared

Public Module EventServiceUtility

#Region "Startup"

    ''' <summary>
    ''' Validates handler and parameters, parses args into parameters, logs the interactive and
    ''' console flags, then hands everything to InstallationUtilities.ServiceUtility.Startup.
    ''' </summary>
    Public Sub Startup(handler As ICanHandleServiceStartup, parameters As ICommandParameters, args As String(), exeFileName As String)

        If handler Is Nothing Then Throw New ArgumentNullException("handler")
        If parameters Is Nothing Then Throw New ArgumentNullException("parameters")

        If Parser.Default.ParseArguments(args, parameters) Then
            Dim install As Boolean = parameters.InstallService
            Dim uninstall As Boolean = parameters.UninstallService
            Dim start As Boolean = parameters.StartService
            Dim [stop] As Boolean = parameters.StopService
        Else
            ' On a parse failure nothing is started; the method only logs and returns.
            HostLog.Info("Parametri riga di comando errati.", Nothing)
            Return
        End If

        Dim isConsolleMode As Boolean = Environment.UserInteractive
        Dim userSelectedCommandLine As Boolean = parameters.AsConsoleMode
        HostLog.Info(String.Format("After parser UserInteractive: {0} RunAsConsole: {1}", isConsolleMode, userSelectedCommandLine), Nothing)
        InstallationUtilities.ServiceUtility.Startup(handler, parameters, exeFileName)
    End Sub

#End Region

#Region "SETTINGS"

    ''' <summary>
    ''' The file name comes from a fresh default T, so T must supply it in its parameterless state.
    ''' A missing file, unreadable content or bad JSON each yields a default instance rather than an
    ''' exception.
    ''' </summary>
    Public Function LoadServiceSettings(Of T As {BaseServiceSetting, New})(Optional filePath As String = Nothing) As T
        Dim sett As T = New T
        Dim fileName As String = sett.GetIniFileName()
        If String.IsNullOrEmpty(fileName) Then Throw New InvalidOperationException(String.Format("Expected NOT NULL fileName ini of '{0}'", sett.GetType))
        ' filePath overrides the base directory; without it, the file is looked up under
        ' PathHelper.RootDir.
        Dim fullFilePath = GetFullFilePath(fileName, filePath)
        If Not File.Exists(fullFilePath) Then
            HostLog.Error(String.Format("Error in loading settings: file '{0}' not found.", fullFilePath), Nothing)
            Return sett
        End If
        Try
            Dim json As String
            Using sr As New StreamReader(fullFilePath)
                json = sr.ReadToEnd
            End Using
            ' A file starting with "{" is taken as plain JSON, and anything else is decrypted
            ' first. An empty file makes json(0) throw, which ends in the catch with defaults.
            If json(0) <> "{" Then
                json = CryptonEncDec.Decrypt(json)
            End If
            ' The deserialized object replaces the default instance created above.
            sett = JsonConvert.DeserializeObject(Of T)(json)
            Return sett

        Catch ex As Exception
            HostLog.Error(String.Format("Error in loading settings: '{0}'", ex), Nothing)
            Return New T()
        End Try
    End Function

    Public Function SaveServiceSettings(Of T As {BaseServiceSetting, New})(settings As T, Optional filePath As String = Nothing) As Boolean
        ' The settings are serialized and encrypted before the file name is checked, and the file
        ' is always written encrypted, overwriting any existing content.
        If settings Is Nothing Then Throw New InvalidOperationException(String.Format("Expected NOT NULL fileName ini of '{0}'", GetType(T)))
        Dim serializedKeys As String = JsonConvert.SerializeObject(settings, Formatting.None)
        serializedKeys = CryptonEncDec.Encrypt(serializedKeys)
        Dim fileName As String = settings.GetIniFileName()
        If String.IsNullOrEmpty(fileName) Then Throw New InvalidOperationException(String.Format("Expected NOT NULL fileName ini of '{0}'", settings.GetType))
        Dim fullFilePath = GetFullFilePath(fileName, filePath)
        Try
            Using sw As New StreamWriter(fullFilePath)
                sw.Write(serializedKeys)
            End Using
            Return True

        Catch ex As Exception
            HostLog.Error(String.Format("Error in saving JalvotroMonitor settings: '{0}'", ex), Nothing)
            ' Write failures are logged and reported as False rather than thrown.
            Return False
        End Try
    End Function

    Private Function GetFullFilePath(settingsFileName As String, Optional filePath As String = Nothing) As String
        If String.IsNullOrEmpty(settingsFileName) Then Throw New ArgumentNullException("settingsFileName")
        ' Example: filePath "cfg" and name "svc.ini" combine to "cfg\svc.ini" on Windows.
        If Not String.IsNullOrEmpty(filePath) Then
            Return Path.Combine(filePath, settingsFileName)
        Else
            Return Path.Combine(PathHelper.RootDir, settingsFileName)
        End If
    End Function


#End Region

End Module
