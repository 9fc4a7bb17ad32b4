Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Text
Imports System.Threading

''' <summary>
''' TCP server of JalvotroUpdaterService, listening on IpClient:PortClient of the service's config.
''' "A" (JalvotroUpdater form) copies the modules listed in the server's Moduli*.csv from
''' JalvotroServerPath to JalvotroClientPath and streams "-"-terminated progress messages: a type
''' digit, a name, ":" and a value (0 file progress, 1 module started, 2 module updated, 3 module
''' updated with errors, 4 module not found, 5 module list, 6 update date, 7 Moduli.csv not found,
''' 8 folder of a module). The client may send "X" to stop. "B" (AutoUpdater) copies the new
''' JalvotroUpdater.exe from UpdtaterUpdatePath and answers twice, the second answer "OK" on success.
''' </summary>
Public Class UpdateServer

    Private Const EXE_FOLDER As String = "FRAMEWORK"
    Private Const EXE_SUBFOLDER As String = "EXE"

    Private ReadOnly settingsFile As String
    Private ReadOnly updateLock As New Object
    Private listener As TcpListener
    Private listenThread As Thread

    Public Sub New(ByVal fileSettings As String)
        settingsFile = fileSettings
    End Sub

    Public Sub Start()
        Dim ip As String = ReadSetting("IpClient")
        Dim port As String = ReadSetting("PortClient")
        listener = New TcpListener(IPAddress.Parse(If(String.IsNullOrEmpty(ip), "127.0.0.1", ip)), If(String.IsNullOrEmpty(port), 8000, CInt(port)))
        listener.Start()
        listenThread = New Thread(AddressOf Listen)
        listenThread.IsBackground = True
        listenThread.Start()
    End Sub

    Public Sub [Stop]()
        If listener IsNot Nothing Then
            listener.Stop()
        End If
    End Sub

    Private Sub Listen()
        Try
            Do
                Dim client As TcpClient = listener.AcceptTcpClient()
                Dim worker As New Thread(AddressOf Serve)
                worker.IsBackground = True
                worker.Start(client)
            Loop
        Catch ex As SocketException
            ' Stop closes the listener, which ends AcceptTcpClient.
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    Private Sub Serve(ByVal state As Object)
        Using client As TcpClient = CType(state, TcpClient)
            Try
                Dim stream As NetworkStream = client.GetStream()
                Dim buffer(1024) As Byte
                Dim read As Integer = stream.Read(buffer, 0, buffer.Length)
                If read = 0 Then Return
                Dim command As String = Encoding.ASCII.GetString(buffer, 0, read)
                ' One update at a time: a second client waits for the first to finish.
                SyncLock updateLock
                    Select Case command.Chars(0)
                        Case "A"c
                            UpdateModules(stream)
                        Case "B"c
                            UpdateUpdater(stream)
                    End Select
                End SyncLock
            Catch ex As IOException
                ' The client closed the connection.
            End Try
        End Using
    End Sub

    Private Function ReadSetting(ByVal key As String) As String
        Return ConfigHelper.ReadConfigFromFile(settingsFile, key)
    End Function

    Private Shared Sub Send(ByVal stream As NetworkStream, ByVal message As String)
        Dim data As Byte() = Encoding.ASCII.GetBytes(message)
        stream.Write(data, 0, data.Length)
    End Sub

    Private Shared Sub SendMessage(ByVal stream As NetworkStream, ByVal message As String)
        Send(stream, message & "-")
    End Sub

    ''' <summary>
    ''' True once the client has sent "X".
    ''' </summary>
    Private Shared Function StopRequested(ByVal stream As NetworkStream) As Boolean
        If stream.DataAvailable Then
            Dim buffer(1024) As Byte
            Dim read As Integer = stream.Read(buffer, 0, buffer.Length)
            Return Encoding.ASCII.GetString(buffer, 0, read).Contains("X")
        End If
        Return False
    End Function

    Private Sub UpdateModules(ByVal stream As NetworkStream)
        Dim clientPath As String = ReadSetting("JalvotroClientPath")
        Dim serverPath As String = ReadSetting("JalvotroServerPath")
        Dim iniFile As String = ReadSetting("LandaTiaFileIniPath")
        Dim registerAll As Boolean = (ReadSetting("RegisterAll") = "1")
        Dim logFile As String = ConfigHelper.UpFileName(ReadSetting("LogFilePath"))
        Dim serverExe As String = Path.Combine(serverPath, EXE_FOLDER, EXE_SUBFOLDER)
        Dim clientExe As String = Path.Combine(clientPath, EXE_FOLDER, EXE_SUBFOLDER)
        ' The client keeps its own landatia.ini, whose directories point at the local install.
        Dim iniName As String = iniFile.Split("\"c, "/"c).Last()

        ConfigHelper.writeLog("Aggiornamento da " & serverPath & " a " & clientPath, logFile)
        If Not File.Exists(Path.Combine(serverExe, "Moduli.csv")) Then
            ConfigHelper.writeErrorLog("File Moduli.csv non trovato", Path.Combine(serverExe, "Moduli.csv"), logFile)
            SendMessage(stream, "7Moduli.csv:0")
            Return
        End If

        Dim modules As New List(Of String)
        Try
            modules.AddRange(ConfigHelper.ReadFromJalvotroModuleFile(Path.Combine(serverExe, "Moduli.csv")))
            For Each moduleFile As String In Directory.GetFiles(serverExe, "Moduli_*.csv")
                modules.AddRange(ConfigHelper.ReadFromJalvotroModuleFile(moduleFile))
            Next
        Catch ex As Exception
            ' A line without the folder column.
            ConfigHelper.writeErrorLog("Errore lettura file Moduli*.csv", ex.Message, logFile)
            SendMessage(stream, "7Moduli.csv:0")
            Return
        End Try
        modules = modules.Where(Function(m) m.Trim() <> "").Distinct(StringComparer.OrdinalIgnoreCase).ToList()
        SendMessage(stream, "5" & String.Join(":", modules))

        Directory.CreateDirectory(clientExe)
        Dim setupFlag As String = Path.Combine(clientExe, "setupincorso")
        File.WriteAllText(setupFlag, Now.ToString())
        Try
            For i As Integer = 0 To modules.Count - 1
                Dim moduleName As String = modules(i)
                Dim percent As Integer = CInt((i + 1) * 100 / modules.Count)
                If StopRequested(stream) Then
                    ConfigHelper.writeLog("Aggiornamento interrotto dall'utente", logFile)
                    Return
                End If
                SendMessage(stream, "1" & moduleName & ":0")
                Dim source As String = Path.Combine(serverPath, moduleName)
                If Not Directory.Exists(source) Then
                    ConfigHelper.writeErrorLog("Modulo " & moduleName & " non trovato", source, logFile)
                    SendMessage(stream, "4" & moduleName & ":" & percent)
                    Continue For
                End If
                Dim result As Boolean? = CopyModule(stream, moduleName, source, Path.Combine(clientPath, moduleName), iniName, registerAll, logFile)
                If Not result.HasValue Then
                    ConfigHelper.writeLog("Aggiornamento interrotto dall'utente", logFile)
                    Return
                End If
                SendMessage(stream, If(result.Value, "2", "3") & moduleName & ":" & percent)
            Next

            Try
                ' Same reading of LandaTiaFileIniPath as CheckUpdate: the leading separator is dropped.
                Dim version As String = ConfigHelper.IniRead(serverPath & iniFile.Substring(1), "Setup", "VersioneApp", "", True)
                ConfigHelper.UpdateLandaTiaIniProgramVersion(clientPath & iniFile.Substring(1), version)
            Catch ex As Exception
                ConfigHelper.writeErrorLog("Versione non aggiornata in " & clientPath & iniFile, ex.Message, logFile)
            End Try
            If registerAll Then
                ConfigHelper.WriteSetting(New Dictionary(Of String, String) From {{"RegisterAll", "0"}}, settingsFile)
            End If
            ConfigHelper.writeLog("Aggiornamento terminato", logFile)
            SendMessage(stream, "6" & Now.ToString("dd/MM/yyyy HH:mm:ss"))
        Finally
            File.Delete(setupFlag)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the files that differ in size or date. Returns False when a file could not be copied
    ''' or registered, and Nothing when the client asked to stop.
    ''' </summary>
    Private Function CopyModule(ByVal stream As NetworkStream, ByVal moduleName As String, ByVal source As String, ByVal target As String,
                                ByVal iniName As String, ByVal registerAll As Boolean, ByVal logFile As String) As Boolean?
        Dim ok As Boolean = True
        Dim copied As New List(Of String)
        Dim files As String() = Directory.GetFiles(source, "*", SearchOption.AllDirectories)
        Array.Sort(files, StringComparer.OrdinalIgnoreCase)
        Dim folder As String = Nothing
        For n As Integer = 0 To files.Length - 1
            If StopRequested(stream) Then Return Nothing
            Dim relative As String = files(n).Substring(source.Length).TrimStart(Path.DirectorySeparatorChar)
            Dim parts As String() = relative.Split(Path.DirectorySeparatorChar)
            If parts.Length > 1 AndAlso parts(0) <> folder Then
                folder = parts(0)
                SendMessage(stream, "8" & folder & "#" & moduleName & ":0")
            End If
            Dim destination As String = Path.Combine(target, relative)
            Try
                Dim src As New FileInfo(files(n))
                Dim dst As New FileInfo(destination)
                Dim changed As Boolean = Not dst.Exists OrElse dst.Length <> src.Length OrElse dst.LastWriteTimeUtc <> src.LastWriteTimeUtc
                If changed AndAlso Not (dst.Exists AndAlso String.Equals(src.Name, iniName, StringComparison.OrdinalIgnoreCase)) Then
                    Directory.CreateDirectory(dst.DirectoryName)
                    src.CopyTo(destination, True)
                    copied.Add(destination)
                End If
                If (changed OrElse registerAll) AndAlso IsComLibrary(destination) Then
                    Using reg As New RegSvr()
                        reg.RegisterComDLL(destination)
                    End Using
                End If
            Catch ex As Exception
                ok = False
                ConfigHelper.writeErrorLog("Modulo " & moduleName & ": " & destination, ex.Message, logFile)
            End Try
            SendMessage(stream, "0" & Path.GetFileName(files(n)) & ":" & CInt((n + 1) * 100 / files.Length))
        Next
        ConfigHelper.writeLog("Modulo " & moduleName & If(ok, " aggiornato", " aggiornato con errori") & ", file copiati: " & copied.Count, logFile)
        ConfigHelper.writeListTxtFile(logFile, copied)
        Return ok
    End Function

    ''' <summary>
    ''' Self-registering libraries: .dll and .ocx files that are not .NET assemblies.
    ''' </summary>
    Private Shared Function IsComLibrary(ByVal file As String) As Boolean
        Dim ext As String = Path.GetExtension(file).ToLowerInvariant()
        If ext <> ".dll" AndAlso ext <> ".ocx" Then Return False
        Try
            AssemblyName.GetAssemblyName(file)
            Return False
        Catch ex As BadImageFormatException
            Return True
        End Try
    End Function

    Private Sub UpdateUpdater(ByVal stream As NetworkStream)
        Dim logFile As String = ConfigHelper.UpFileName(ReadSetting("LogFilePath"))
        Send(stream, "Aggiornamento Jalvotro Updater")
        Try
            Dim source As String = Path.Combine(ReadSetting("UpdtaterUpdatePath"), "JalvotroUpdater.exe")
            Dim target As String = Path.Combine(Path.GetDirectoryName(Path.GetFullPath(settingsFile)), "JalvotroUpdater.exe")
            ' The old updater closes itself after starting AutoUpdater; give it time to release the file.
            For Each proc As Process In Process.GetProcessesByName("JalvotroUpdater")
                proc.WaitForExit(5000)
            Next
            File.Copy(source, target, True)
            ConfigHelper.writeLog("Copiato " & source & " in " & target, logFile)
            Send(stream, "OK")
        Catch ex As Exception
            ConfigHelper.writeErrorLog("Aggiornamento Jalvotro Updater non riuscito", ex.Message, logFile)
            Send(stream, "Errore aggiornamento Jalvotro Updater: " & ex.Message)
        End Try
    End Sub

End Class
