' Decides at startup whether the updater must first update itself or can go on to update the
' client. Main compares the JalvotroUpdater.exe found at the configured update path with the local
' copy. If the remote one is newer, Autoupdate shows a dialog, refreshes AutoUpdater.exe and
' launches it. Otherwise CheckAllAndStart either opens the configuration tool or uses a
' CheckUpdate instance to start the client directly or show the Notify form. Every setting comes
' from the service's .config file next to the executable. Failures are appended to
' ConfigLogError.txt in the same folder.
Imports System
Imports System.IO
Imports System.Diagnostics
Imports JalvotroUpdater.ConfigHelper

Module MainModule
    Enum Status
        jalvotroStarted = 0
        jalvotroMissing = 1
        jalvotroError = 2
    End Enum

    ''' <summary>
    ''' Created lazily in CheckAllAndStart and handed to the Notify form, so the form sees the same
    ''' update state that drove the decisions here.
    ''' </summary>
    Private chk As CheckUpdate
    ''' <summary>
    ''' Read by Autoupdate after the AutoUpdateDialog message loop returns; only True leads to
    ''' refreshing and launching AutoUpdater.
    ''' </summary>
    Public dresult As Boolean
    ''' <summary>
    ''' Settings path built from BaseDirectory, which ends with a separator, so plain concatenation
    ''' forms a valid file path.
    ''' </summary>
    Private fileSettings As String = AppDomain.CurrentDomain.BaseDirectory & "JalvotroUpdaterService.exe.config"
    Dim basepath As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>
    ''' Windows Forms dialogs and message loops require a single-threaded apartment.
    ''' </summary>
    <STAThread>
    Sub Main()

        Application.EnableVisualStyles()

        Dim currentProcess = AppDomain.CurrentDomain.FriendlyName

        If CheckAutoUpdate("JalvotroUpdater.exe") Then
            Autoupdate()
        Else
            CheckAllAndStart()
        End If
    End Sub

    Private Sub CheckAllAndStart()
        ' When the configured flag is false or the config file is absent, the configuration tool
        ' is started at most once instead of the updater UI.
        If (CheckIfUpdaterIsConfigurated() = False) Then
            If (System.Diagnostics.Process.GetProcessesByName("Configurazione").Length = 0) Then
                Try
                    System.Diagnostics.Process.Start(basepath & "Configurazione.exe")
                Catch ex As Exception
                    MessageBox.Show("Impossibile avviare il software di configurazione" & vbCrLf & "Errore :" & ex.Message, "Config", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            Else
                MessageBox.Show("Attenzione programma di configurazione jalvotro già avviato", "Config", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If


        Else
            Try
                If (chk Is Nothing) Then
                    chk = New CheckUpdate()
                End If

                If (chk.IsUpdaterUpdate = False) Then
                    MsgBox("E' presente un aggiornamento di Jalvotro. Per installarlo è necessario effettuare prima l'autoaggiormento di Jalvotro Updater", MsgBoxStyle.Critical, "Jalvotro Updater")
                    Exit Sub
                End If

                ' With a valid server version and both update flags set, the client may be started
                ' directly; only a missing client falls through to the update form.
                If (chk.IsUpdate = True And chk.IsUpdatePers = True AndAlso chk.ServerVersion <> "00.00.00.00") Then

                    Select Case StartJalvotro()
                        Case MainModule.Status.jalvotroStarted
                            Exit Sub
                        Case MainModule.Status.jalvotroMissing
                            ' Resets the client version so the Notify form treats the client as
                            ' absent.
                            chk.ClientVersion = "00.00.00.00"
                            Exit Select
                        Case MainModule.Status.jalvotroError
                            Exit Sub
                    End Select
                End If
            Catch aEX As ArgumentOutOfRangeException
                ConfigHelper.writeErrorLog("Errore lettura file di configurazione" & vbCrLf & "Potrebbero mancare alcune configurazioni come il percorso del file ..\FRAMEWORK\EXE\landatia.ini,l'ip o la porta del servizio SolraDex JalvotroUpdaterService!" & vbCrLf, aEX.Message, basepath & "ConfigLogError.txt")
                Exit Sub
            Catch bEX As Exception
                ConfigHelper.writeErrorLog("Errore inaspettato", bEX.Message, basepath & "ConfigLogError.txt")
            End Try


            ' A count of exactly 1 means this is the only JalvotroUpdater process.
            If (System.Diagnostics.Process.GetProcessesByName("JalvotroUpdater").Length = 1) Then
                Dim notifyForm As Object = New Notify(chk)
                Application.Run(notifyForm)
            Else
                MessageBox.Show("Attenzione aggiornamento Jalvotro già avviato", "Jalvotro Updater", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End If

    End Sub
    Public Function StartJalvotro() As MainModule.Status
        Try

            ' The client path is used as a folder prefix, so it must end with a separator.
            Dim clientPath As String = ReadConfigFromFile(fileSettings, "JalvotroClientPath")

            If File.Exists(clientPath & "FRAMEWORK\EXE\Startup.exe") Then
                System.Diagnostics.Process.Start(clientPath & "FRAMEWORK\EXE\Startup.exe")
                Return MainModule.Status.jalvotroStarted
            Else
                Return MainModule.Status.jalvotroMissing
            End If

        Catch ex As Exception
            ConfigHelper.writeErrorLog("Errore: ", ex.Message, basepath & "ConfigLogError.txt")


            Return MainModule.Status.jalvotroError

        End Try

    End Function
    Private Function CheckIfUpdaterIsConfigurated() As Boolean
        Dim result As Boolean = False

        ' A missing config file counts as not configured.
        If File.Exists(fileSettings) Then
            result = CBool(ReadConfigFromFile(fileSettings, "IsConfigured"))
        End If
        Return result
    End Function

    Private Function CheckAutoUpdate(ByVal name As String) As Boolean
        Dim updatepath As String = ReadConfigFromFile(fileSettings, "UpdtaterUpdatePath")
        Try

            Dim versionOnServer = ConfigHelper.ReadAssemblyVersion(updatepath + name)
            Dim versionOnClient = ConfigHelper.ReadAssemblyVersion(basepath + name)

            Dim result As Integer = (String.Compare(versionOnServer,
                                                    versionOnClient))
            If result > 0 Then
                Dim verFileserv As String = ConfigHelper.ReadFileVersion(updatepath + name)
                Dim verFilecli As String = ConfigHelper.ReadFileVersion(basepath + name)
                result = String.Compare(verFileserv, verFilecli)
                If result > 0 Then
                    Return True

                End If
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try


    End Function

    Private Sub Autoupdate()
        ' Blocks until the dialog closes.
        Application.Run(New AutoUpdateDialog())
        If dresult = True Then
            Dim updatepath As String = ReadConfigFromFile(fileSettings, "UpdtaterUpdatePath")
            ' Running AutoUpdater instances are stopped first, each given up to 3000 ms to exit,
            ' so the executable file can be overwritten. Processes that already exited or cannot
            ' be accessed are ignored.
            For Each process As Process In Process.GetProcessesByName("AutoUpdater")
                Try
                    process.Kill()
                    process.WaitForExit(3000)
                Catch e As System.ComponentModel.Win32Exception
                Catch e As System.InvalidOperationException
                End Try
            Next
            If File.Exists(updatepath + "\AutoUpdater.exe") Then
                ' The local "AutoUpdater.exe" resolves against basepath, not the working
                ' directory.
                If System.IO.File.GetLastWriteTimeUtc(updatepath + "\AutoUpdater.exe") <> System.IO.File.GetLastWriteTimeUtc(basepath & "AutoUpdater.exe") Then
                    File.Copy(updatepath + "\AutoUpdater.exe", basepath & "AutoUpdater.exe", True)

                End If
            End If
            ' The launched process is not tracked; the updater simply ends after starting it.
            Dim [unused] = Process.Start(basepath & "AutoUpdater.exe")
        End If


    End Sub

End Module
