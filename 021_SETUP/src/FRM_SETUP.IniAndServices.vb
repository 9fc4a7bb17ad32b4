' Writes connection settings into the two application ini files, builds the summary list, prepares
' the answer file for the MSDE install, reads stored run-as credentials and relaunches setup under
' them, and detects programs and services that could interfere with the install. CaricaProcessi
' fills tsExeNames and tsServiceNames. StopServices then stops the listed running services and
' records them in tsServiceStopped, which StartServices reads, so the three must run in that
' order. Option Compare Text makes every = and <> between strings here case-insensitive, including
' the Language and empty-value tests.
Option Compare Text

Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.Win32
Imports System.ServiceProcess


Partial Friend Class FRM_SETUP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Mirrors the same connection settings into both ini files, using each file's own section and
    ''' key names. The owner password is stored only in encrypted form. The user name is written
    ''' only where the file has none yet, and the database name goes only to the HYPERMEDIA file.
    ''' </summary>
    Private Sub WriteIniINFO(ByVal vServer As String, ByVal vOwner As String, ByVal vOwnerPwd As String, ByVal Language As String, ByVal vUser As String, Optional ByVal vDatabase As String = "")
        WriteIniValue(DestinationDirectory & "\FRAMEWORK\EXE\landatia.ini", "Datasource", "SERVER_name", vServer)
        WriteIniValue(DestinationDirectory & "\HYPERMEDIA\EXE\hypermedia.ini", "LoginInfo", "Server", vServer)

        WriteIniValue(DestinationDirectory & "\FRAMEWORK\EXE\landatia.ini", "Database", "Owner_name", vOwner)
        WriteIniValue(DestinationDirectory & "\HYPERMEDIA\EXE\hypermedia.ini", "LoginInfo", "Owner_name", vOwner)

        WriteIniValue(DestinationDirectory & "\FRAMEWORK\EXE\landatia.ini", "Database", "Owner_pwd", MDLFW_TMSCRYPT.EncryptData(vOwnerPwd, "CRYPT_KEY_PLACEHOLDER"))
        WriteIniValue(DestinationDirectory & "\HYPERMEDIA\EXE\hypermedia.ini", "LoginInfo", "Owner_pwd", MDLFW_TMSCRYPT.EncryptData(vOwnerPwd, "CRYPT_KEY_PLACEHOLDER"))

        ' The driver and DSN values are fixed strings, not taken from the arguments.
        WriteIniValue(DestinationDirectory & "\FRAMEWORK\EXE\landatia.ini", "Datasource", "DRIVER_name", "Microsoft SQL Server 7/2000")
        WriteIniValue(DestinationDirectory & "\HYPERMEDIA\EXE\hypermedia.ini", "LoginInfo", "DSN", "Microsoft SQL Server 7/2000")

        WriteIniValue(DestinationDirectory & "\FRAMEWORK\EXE\landatia.ini", "Datasource", "DSN_name", "GAMMAVB_ADO")

        ' Because of Option Compare Text, "italiano" or "ITALIANO" also selects the day-first
        ' formats. Any other value, including empty, gives month-first formats. The HYPERMEDIA
        ' file always gets the variant with the time appended.
        If Language = "Italiano" Then
            WriteIniValue(DestinationDirectory & "\FRAMEWORK\EXE\landatia.ini", "Database", "Date_format", "dd/mm/yyyy")
            WriteIniValue(DestinationDirectory & "\HYPERMEDIA\EXE\hypermedia.ini", "Database", "Date_format", "dd/mm/yyyy hh:mm:ss")
        Else
            WriteIniValue(DestinationDirectory & "\FRAMEWORK\EXE\landatia.ini", "Database", "Date_format", "mm/dd/yyyy")
            WriteIniValue(DestinationDirectory & "\HYPERMEDIA\EXE\hypermedia.ini", "Database", "Date_format", "mm/dd/yyyy hh:mm:ss")
        End If

        ' An empty read means the key is absent or blank. Only then is vUser written, so a user
        ' name that is already configured survives a reinstall.
        If ReadIniValue(DestinationDirectory & "\FRAMEWORK\EXE\landatia.ini", "Database", "User_name", False) = "" Then
            WriteIniValue(DestinationDirectory & "\FRAMEWORK\EXE\landatia.ini", "Database", "User_name", vUser)
        End If

        If ReadIniValue(DestinationDirectory & "\HYPERMEDIA\EXE\hypermedia.ini", "LoginInfo", "Username", False) = "" Then
            WriteIniValue(DestinationDirectory & "\HYPERMEDIA\EXE\hypermedia.ini", "LoginInfo", "Username", vUser)
        End If

        ' vDatabase defaults to "", so callers that omit it, or pass Nothing, leave the HYPERMEDIA
        ' Database key untouched.
        If Not IsNothing(vDatabase) Then
            If vDatabase <> "" Then
                'Tutto ok..., fare le cose
                WriteIniValue(DestinationDirectory & "\HYPERMEDIA\EXE\hypermedia.ini", "LoginInfo", "Database", vDatabase)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Rebuilds the summary list from scratch on each call, so it reflects the current choices. On
    ''' Error Resume Next skips a failing line so the rest of the summary still appears, and
    ''' Err.Clear at the end leaves no pending error behind.
    ''' </summary>
    Private Sub ProduciRiepilogo()
        On Error Resume Next

        'Riepilogo ora a seconda della scelta
        LST_RIEPILOGO.Items.Clear()

        LST_RIEPILOGO.Items.Add("Installazione " & LabelApplicazione)
        LST_RIEPILOGO.Items.Add("")
        LST_RIEPILOGO.Items.Add("Percorso origine: ")

        ' In automatic mode a fixed text replaces strCurrentInstLocation as the source path.
        If Authomatic = True Then
            LST_RIEPILOGO.Items.Add("     Aggiornamento automatico da server")
        Else
            LST_RIEPILOGO.Items.Add("     " & strCurrentInstLocation)
        End If

        LST_RIEPILOGO.Items.Add("Cartella origine: ")
        LST_RIEPILOGO.Items.Add("     " & SourceDirectory)
        LST_RIEPILOGO.Items.Add("Cartella origine CRUFL: ")
        LST_RIEPILOGO.Items.Add("     " & CrystalDirectoryServer)
        LST_RIEPILOGO.Items.Add("")
        LST_RIEPILOGO.Items.Add("Cartella destinazione: ")
        LST_RIEPILOGO.Items.Add("     " & DestinationDirectory)
        LST_RIEPILOGO.Items.Add("Cartella destinazione CRUFL: ")
        LST_RIEPILOGO.Items.Add("     " & CrystalDirectory)

        Err.Clear()
    End Sub

    ''' <summary>
    ''' Uses late binding so any control with a BackColor property turns white; controls lacking it
    ''' raise an error that Resume Next skips. Only the form's direct children are visited, not
    ''' controls nested inside containers.
    ''' </summary>
    Private Sub TurnColorToWhite()
        Dim obj As Object
        On Error Resume Next
        For Each obj In Controls
            obj.BackColor = System.Drawing.Color.White
        Next obj
        Me.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Cmd_SfogliaMSDE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_SfogliaMSDE.Click
        Dim percorso As String

        On Error GoTo loc_err

        percorso = BrowseFolder(Me.Handle.ToInt32, "Selezionare la directory")

        ' Only a non-Nothing result is copied. Setting Text raises Txt_DirMSDE_TextChanged, which
        ' recomputes the space labels.
        If Not IsNothing(percorso) Then
            Txt_DirMSDE.Text = percorso
        End If

        Exit Sub
loc_err:
        Call ShowError(Err, "Cmd_SfogliaMSDE_Click")

    End Sub

    ''' <summary>
    ''' Recomputes free and required disk space for the chosen MSDE folder whenever the path text
    ''' changes, except in uninstall mode. An empty or invalid path makes the drive lookup fail, and
    ''' Resume Next skips the lines that depend on it.
    ''' </summary>
    Private Sub Txt_DirMSDE_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_DirMSDE.TextChanged
        'Calcolo spazio disponibile su disco
        Dim drv As DriveInfo


        On Error Resume Next

        If InstallMode <> tsEnumInstallType.tsInstallUninstall Then

            drv = My.Computer.FileSystem.GetDriveInfo(System.IO.Path.GetPathRoot(Trim(Txt_DirMSDE.Text)))

            'Comunque vada tra Worst ed Best Case spazio necessario per elevato è circa 81MB
            RequiredSpace = 84725000
            ' AvailableSpace is zeroed first, so a failed drive lookup shows 0 KB available rather
            ' than a stale figure.
            AvailableSpace = 0
            AvailableSpace = drv.AvailableFreeSpace
            ' Both values are converted from bytes to KB by dividing by 1024. For the fixed
            ' requirement, 84,725,000 / 1024 ≈ 82,739.3, which the ###,###,##0 format shows with
            ' group separators as "82,739 KB".
            RequiredSpace = RequiredSpace / 1024
            AvailableSpace = AvailableSpace / 1024

            Lbl_SpazioDispMSDE.Text = AvailableSpace.ToString("###,###,##0") & " KB"
            Lbl_SpazioRichMSDE.Text = RequiredSpace.ToString("###,###,##0") & " KB"
        End If
        drv = Nothing
    End Sub

    ''' <summary>
    ''' Writes an [Options] answer file named setup.ini in the user's temp folder and returns its
    ''' full path. When any step fails it returns "" instead, so callers can test for an empty
    ''' result. Values are wrapped in Chr(34) double quotes so paths containing spaces stay whole.
    ''' </summary>
    Private Function CreateIniMSDE() As String
        Dim di As DirectoryInfo
        Dim rw As StreamWriter
        Dim TempIniFileName As String

        On Error GoTo Loc_err
        'directory temporanea
        di = New DirectoryInfo(Path.GetTempPath)
        'file ini
        TempIniFileName = di.FullName & "\setup.ini"
        rw = New StreamWriter(TempIniFileName)
        rw.WriteLine("[Options]")
        ' TARGETDIR is written only when the default-location box is unchecked; otherwise the
        ' install chooses its own folder.
        If CHK_MSDEDEFAULT.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            rw.WriteLine("TARGETDIR=" & Chr(34) & Txt_DirMSDE.Text & Chr(34))
        End If
        ' An empty password field or a ticked blank-password box both write SAPWD with no value;
        ' otherwise the typed password is written in quotes.
        If _TXT_MSDEPWD_0.Text = "" Or CHK_BLANKPWD.CheckState = System.Windows.Forms.CheckState.Checked Then
            rw.WriteLine("SAPWD=")
        Else
            rw.WriteLine("SAPWD=" & Chr(34) & _TXT_MSDEPWD_0.Text & Chr(34))
        End If

        rw.WriteLine("SECURITYMODE=SQL")
        rw.WriteLine("DISABLENETWORKPROTOCOLS=0")
        rw.Close()
        rw = Nothing

        di = Nothing

        ' Return exits before Loc_err, so "" is returned only after an error.
        Return TempIniFileName
Loc_err:
        Return ""
    End Function

    ''' <summary>
    ''' Keeps both comment labels showing the same text.
    ''' </summary>
    Private Sub SetLbl_Commento(ByVal Testo As String)
        _Lbl_Commento_0.Text = Testo
        _Lbl_Commento_1.Text = Testo
    End Sub

    Private Function GetDateFormatCLI(ByVal NomeServer As String, ByVal UtenteSQL As String, ByVal PwdUtenteSQL As String) As String
        Dim SQLConn As String
        Dim SQLConnBuilder As SqlConnectionStringBuilder
        Dim MySQLConnection As SqlConnection
        Dim DTReader As SqlDataReader
        Dim DTCmd As SqlCommand
        Dim SQL As String

        On Error GoTo Loc_err

        SQLConnBuilder = New SqlConnectionStringBuilder()
        SQLConnBuilder.DataSource = NomeServer
        SQLConnBuilder.UserID = UtenteSQL
        SQLConnBuilder.Password = PwdUtenteSQL
        SQLConn = SQLConnBuilder.ConnectionString

        MySQLConnection = Nothing
        MySQLConnection = New SqlConnection(SQLConn)
        MySQLConnection.Open()


        SQL = "SELECT @@LANGUAGE"
        DTCmd = New SqlCommand(SQL, MySQLConnection)

        DTReader = DTCmd.ExecuteReader

        If DTReader.Read Then
            'Prova lettura attributo
            GetDateFormatCLI = DTReader.Item(0).ToString
        Else
            If JALVOTRO_SPRINT Then
                GetDateFormatCLI = "Italiano"
            Else
                GetDateFormatCLI = "us_english"
            End If
        End If

        MySQLConnection.Close()
        DTReader = Nothing
        MySQLConnection = Nothing

        Exit Function
Loc_err:
        If JALVOTRO_SPRINT Then
            GetDateFormatCLI = "Italiano"
        Else
            GetDateFormatCLI = "us_english"
        End If
        Err.Clear()
    End Function

    ''' <summary>
    ''' Looks for encrypted run-as credentials in the Setup section, first in the ini beside the
    ''' running setup, then in the source tree's Framework\EXE ini. A location counts only if both
    ''' user name and password are non-empty; the domain may be empty. On success INI_Password holds
    ''' the decrypted text. Otherwise the INI_ fields keep whatever the second read found, and False
    ''' is returned, as it also is on any error.
    ''' </summary>
    Private Function GetCredenziali() As Boolean
        On Error GoTo Loc_Err

        INI_UserName = ReadIniValue(ApplicationPath & "\landatia.ini", "Setup", "RunAsUsername", False)
        INI_Dominio = ReadIniValue(ApplicationPath & "\landatia.ini", "Setup", "RunAsDomain", False)
        INI_Password = ReadIniValue(ApplicationPath & "\landatia.ini", "Setup", "RunAsPassword", False)

        If INI_UserName <> "" And INI_Password <> "" Then
            INI_Password = MDLFW_TMSCRYPT.DecryptData(INI_Password, "CRYPT_KEY_PLACEHOLDER")
            Return True
        End If

        INI_UserName = ReadIniValue(SourceDirectory & "\Framework\EXE\landatia.ini", "Setup", "RunAsUsername", False)
        INI_Dominio = ReadIniValue(SourceDirectory & "\Framework\EXE\landatia.ini", "Setup", "RunAsDomain", False)
        INI_Password = ReadIniValue(SourceDirectory & "\Framework\EXE\landatia.ini", "Setup", "RunAsPassword", False)

        If INI_UserName <> "" And INI_Password <> "" Then
            INI_Password = MDLFW_TMSCRYPT.DecryptData(INI_Password, "CRYPT_KEY_PLACEHOLDER")
            Return True
        End If

        Return False
Loc_Err:
        Return False

    End Function

    ''' <summary>
    ''' Relaunches the setup executable in ApplicationPath with the -a argument under the given
    ''' account, with c:\ as working folder. A result of 0 means success. The messages map 1326 to a
    ''' bad user name or password and 87 to a bad program path; any other code is shown as a number.
    ''' </summary>
    Private Function RunAs(ByVal UserName As String, ByVal Dominio As String, ByVal Password As String, ByVal ForceSaveCredentials As Boolean) As Boolean
        Dim res As Integer

        Dim parameters As String = ApplicationPath & "\" & LabelApplicazione & " " & "Setup.exe -a"

        res = MDLFW_RUNAS.RunAsUser(UserName, Password, Dominio, parameters, "c:\")

        If res = 0 Then
            Return True
        End If

        If res = 1326 Then
            MsgBox("Username/Password non valido.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Sicurezza")
        ElseIf res = 87 Then
            MsgBox("Percorso programma non valido.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Avviso")
        Else
            MsgBox("RunAs fallito con errore " & res, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Avviso")
        End If

        Return False
    End Function

    ''' <summary>
    ''' Collects the names of processes and services to watch, then lists in List1 every running
    ''' process matching a watched name, except this setup's own process. Names come from the
    ''' CHECKSETUP ini and from every file in ApplicationPath whose name starts with CheckProcessi
    ''' or CheckService, read one name per line. Both lists are rebuilt on each call.
    ''' </summary>
    Public Function CaricaProcessi() As Integer
        Dim s As Object
        Dim g_Handle(200) As Integer
        Dim sr As StreamReader
        Dim strExeName As String
        Dim Loop1 As Boolean = True
        Dim i As Short = 0

        On Error GoTo Loc_err

        List1.Items.Clear()
        List1.Items.Add("I seguenti programmi sono in esecuzione sul sistema ")
        List1.Items.Add("e potrebbero compromettere l'installazione/aggiornamento del gestionale.")


        tsExeNames = New List(Of String)
        tsServiceNames = New List(Of String)

        If File.Exists(ApplicationPath & "\CHECKSETUP") Then
            ' Keys are read as Process0, Process1, and so on, until the first missing or empty
            ' one, so a gap in the numbering ends the list. Services use Service0, Service1 the
            ' same way.
            Do While Loop1
                strExeName = ReadIniValue(ApplicationPath & "\CHECKSETUP", "CheckProcessiStd", "Process" & i.ToString, False)
                If strExeName <> "" Then
                    tsExeNames.Add(strExeName)
                    i = i + 1
                Else
                    Loop1 = False
                End If
            Loop

            i = 0
            Loop1 = True

            Do While Loop1
                strExeName = ReadIniValue(ApplicationPath & "\CHECKSETUP", "CheckServiceStd", "Service" & i.ToString, False)
                If strExeName <> "" Then
                    tsServiceNames.Add(strExeName)
                    i = i + 1
                Else
                    Loop1 = False
                End If
            Loop
        End If

        Dim d As DirectoryInfo = New DirectoryInfo(ApplicationPath)

        For Each fi As FileInfo In d.GetFiles("CheckProcessi*", SearchOption.TopDirectoryOnly)
            sr = New StreamReader(fi.FullName)
            ' Every line is added as read, so a blank line becomes an empty name.
            Do While sr.Peek <> -1
                tsExeNames.Add(sr.ReadLine())
            Loop
            sr.Close()
            sr = Nothing
        Next fi

        For Each fi As FileInfo In d.GetFiles("CheckService*", SearchOption.TopDirectoryOnly)
            sr = New StreamReader(fi.FullName)
            Do While sr.Peek <> -1
                tsServiceNames.Add(sr.ReadLine())
            Loop
            sr.Close()
            sr = Nothing
        Next fi

        ' ProcessName has no ".exe" extension and both sides are lowercased before comparing. Each
        ' running instance adds its own line, so two instances of one watched program give two
        ' lines.
        For Each p As Process In Process.GetProcesses
            For Each s In tsExeNames
                If p.ProcessName.ToLower = s.ToString.ToLower And p.Id <> Process.GetCurrentProcess().Id Then
                    List1.Items.Add(" - " & s)
                End If
            Next
        Next

        List1.Items.Add("Si raccomanda di chiuderli prima di proseguire.")
        ' Two header lines and one footer line are subtracted, leaving the number of matches. For
        ' example, two matches make 5 items and 2 is returned. On error the result stays 0 and
        ' ProcResult is set to 1.
        CaricaProcessi = List1.Items.Count - 3
        Exit Function

Loc_err:
        Call ShowError(Err, "CaricaProcessi")
        Err.Clear()

        ProcResult = 1
    End Function

    ''' <summary>
    ''' Stops each listed service that exists and is running, waiting with no time limit until it
    ''' reports Stopped. Services that fail to stop are gathered into one message. Any other
    ''' exception is swallowed, so the caller cannot tell if the loop ended early.
    ''' </summary>
    Private Sub StopServices()
        Try
            Dim errServices As String = ""
            tsServiceStopped = New List(Of String)
            For Each currService As String In tsServiceNames
                If DoesServiceExist(currService) Then
                    Dim ServiceController = New ServiceController(currService)
                    Console.WriteLine("The Alerter service status is currently set to {0}", ServiceController.Status.ToString())

                    If ServiceController.Status = ServiceControllerStatus.Running Then
                        Try
                            ServiceController.Stop()
                            ServiceController.WaitForStatus(ServiceControllerStatus.Stopped)
                            Console.WriteLine("The {1} service status is now set to {0}.", ServiceController.Status.ToString(), currService)
                        Catch ex As InvalidOperationException
                            Console.WriteLine("Could not stop the {0} service.", currService)
                        Finally
                            ' ControlloErr
                            If ServiceController.Status <> ServiceControllerStatus.Stopped Then
                                errServices += " - " & currService & vbCrLf
                            Else
                                ' Only services this method actually stopped are recorded, so
                                ' StartServices leaves alone any service that was already stopped
                                ' beforehand.
                                tsServiceStopped.Add(currService)
                            End If
                        End Try
                    End If
                End If
            Next
            If Not String.IsNullOrEmpty(errServices) Then
                MsgBox("Non è stato possibile interrompere i seguenti servizi (si consiglia di interromperli prima di continuare): " & vbCrLf & errServices, MsgBoxStyle.Critical)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Matches the exact service key name with String.Equals, which is ordinal and case-sensitive
    ''' regardless of Option Compare Text. Display names are not considered.
    ''' </summary>
    Private Function DoesServiceExist(ByVal serviceName As String) As Boolean
        Return System.ServiceProcess.ServiceController.GetServices().Any(Function(svc) svc.ServiceName.Equals(serviceName))
    End Function

    ''' <summary>
    ''' Restarts only the services recorded by StopServices, and only those still stopped, waiting
    ''' with no time limit for each to reach Running. Failures are gathered into one message and any
    ''' other exception is swallowed. It must run after StopServices, which creates
    ''' tsServiceStopped.
    ''' </summary>
    Private Sub StartServices()
        Try
            Dim errServices As String = ""
            For Each currService As String In tsServiceStopped
                Dim ServiceController = New ServiceController(currService)
                Console.WriteLine("The Alerter service status is currently set to {0}", ServiceController.Status.ToString())

                If ServiceController.Status = ServiceControllerStatus.Stopped Then
                    Try
                        ServiceController.Start()
                        ServiceController.WaitForStatus(ServiceControllerStatus.Running)
                        Console.WriteLine("The {1} service status is now set to {0}.", ServiceController.Status.ToString(), currService)
                    Catch ex As InvalidOperationException
                        Console.WriteLine("Could not start the {0} service.", currService)
                    Finally
                        ' ControlloErr
                        If ServiceController.Status <> ServiceControllerStatus.Running Then
                            errServices += " - " & currService & vbCrLf
                            Console.WriteLine("Could not start the {0} service.", currService)
                        End If
                    End Try
                End If
            Next

            If Not String.IsNullOrEmpty(errServices) Then
                MsgBox("Non è stato possibile avviare i seguenti servizi: " & vbCrLf & errServices, MsgBoxStyle.Critical)
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Queries the Win32_Service class through WMI and adds to List1 each running service whose
    ''' name contains, case-insensitively, any of the given strings. Any error ends the scan
    ''' silently.
    ''' </summary>
    Public Sub CaricaServizi(ByVal ProcessiLst As List(Of String))
        Dim objWMIService As Object
        Dim colItems As Object
        Dim objItem As Object
        Dim obj As Object

        On Error GoTo Loc_err

        objWMIService = GetObject("winmgmts:{impersonationLevel=impersonate}")
        colItems = objWMIService.InstancesOf("Win32_Service")

        For Each objItem In colItems

            For Each obj In ProcessiLst
                If InStr(objItem.Name, obj, vbTextCompare) > 0 Then
                    If objItem.State = "Running" Then
                        ' A prefix search finds an existing line starting with the same text, so a
                        ' service is not listed twice. It is also skipped when a longer name
                        ' beginning with it is already listed.
                        If List1.FindItemWithText(" - " & objItem.Name, True, 0, True) Is Nothing Then
                            List1.Items.Add(" - " & objItem.Name)
                        End If
                    End If
                End If
            Next
        Next
        objItem = Nothing
        colItems = Nothing
        Exit Sub
Loc_err:
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Reads VersioneApp from the Setup section of the ini in the given folder and drops a trailing
    ''' suffix: 3 characters when the trimmed value is 11 long, otherwise 5. Both an 11- and a
    ''' 13-character value therefore keep 8 characters. On the Loc_err path the function returns
    ''' Nothing, since no value is assigned there.
    ''' </summary>
    Private Function GetInstalledVersion(ByRef JalvotroPath As String) As String
        Dim retData As String
        Dim cIniFile As String
        Dim iTmp As String

        On Error GoTo Loc_err

        cIniFile = JalvotroPath & "\landatia.ini"
        iTmp = ReadIniValue(cIniFile, "Setup", "VersioneApp", False).Trim

        retData = MDL_SETUP.Left(iTmp, CShort(Len(iTmp) - IIf(Len(iTmp) = 11, 3, 5)))

        Return retData
Loc_err:
        Err.Clear()
    End Function

End Class
