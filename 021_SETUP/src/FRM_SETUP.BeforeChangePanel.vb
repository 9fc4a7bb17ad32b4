' Runs the checks and actions for the wizard panel the user is leaving, one Select Case branch per
' panel. Each branch reads the form's controls and shared fields, asks for confirmation in message
' boxes, and writes settings to landatia.ini or the registry. Some branches also install SQL
' Server, restore a database, or install or remove modules. The method moves the wizard on only by
' calling ActivatePanel; an early Exit Sub leaves the current panel where it is. Errors not
' silenced by a local On Error Resume Next go to the bye label and are reported through ShowError.
' Option Compare Text makes the = and <> string tests in this file case-insensitive.
Option Compare Text

Imports System.IO
Imports System.Data
Imports System.Data.SqlClient
Imports System.Security
Imports Microsoft.Win32
Imports System.Runtime.Remoting
Imports System.ServiceProcess

Partial Class FRM_SETUP
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' CurrentPanel is passed ByRef but no branch assigns it. The next panel is chosen only through
    ''' ActivatePanel calls.
    ''' </summary>
    Private Sub BeforeChangePanel(ByRef CurrentPanel As tsEnumPannelli)
        ' Any runtime error jumps to bye. Some branches later switch to On Error Resume Next, and
        ' that replaces this handler for the rest of the call.
        On Error GoTo bye

        Select Case CurrentPanel
        Case tsEnumPannelli.tsScegliLocale
            DestinationDirectory = Trim(Txt_DirLocale.Text)
            ' Client and server installs may create a missing folder. Every other mode, including
            ' uninstall, needs the folder to exist and be reachable already.
            If InstallMode = tsEnumInstallType.tsInstallClient Or InstallMode = tsEnumInstallType.tsInstallServer Then
                If Not Directory.Exists(DestinationDirectory) Then
                    'CREAZIONE DIRECTORY''''''''''''''''''''''''''''
                    If MsgBox("La directory " & DestinationDirectory & " non esiste. Crearla?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, LabelMsgboxApplicazione) = MsgBoxResult.Yes Then
                        ' From here until the method returns, errors are ignored. A failed
                        ' CreatePath is detected only because dir stays Nothing, and later
                        ' failures on this path do not reach ShowError.
                        On Error Resume Next
                        Dim Temp As Object = DestinationDirectory & "\FRAMEWORK\EXE"
                        ' Two subfolders are created, but success is judged from the FRAMEWORK\EXE
                        ' result alone. The HYPERMEDIA\EXE result is discarded.
                        Dim dir As DirectoryInfo = CreatePath(Temp)
                        Temp = DestinationDirectory & "\HYPERMEDIA\EXE"
                        CreatePath(Temp)
                        If dir Is Nothing Then
                            MsgBox("Impossibile creare la directory", MsgBoxStyle.Critical, "Errore")
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                End If
                ' Too little space only triggers a warning. Answering Yes continues the install
                ' anyway; answering No leaves the panel unchanged.
                If AvailableSpace < RequiredSpace Then
                    If MsgBox("Non c'è abbastanza spazio sulla unità prescelta per l'installazione! Proseguire?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, LabelMsgboxApplicazione) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
                ' When the minimum requirements are not met, the wizard jumps to the requirements
                ' panel instead of continuing. That panel's branch below decides the next step.
                If Not IsValidReq Then
                    ActivatePanel(tsEnumPannelli.tsRequisitiMinimiInstallazione)
                    Exit Sub
                End If
            Else
                If Not Directory.Exists(DestinationDirectory) Then
                    MsgBox("La directory " & DestinationDirectory & " non è raggiungibile. Indicare un percorso valido.", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
                    Exit Sub
                End If
            End If
            ' Uninstall skips the connection and database panels and goes straight to the modules
            ' panel, where removal takes place.
            If InstallMode = tsEnumInstallType.tsInstallUninstall Then
                ActivatePanel(tsEnumPannelli.tsInstallaModuli)
                Exit Sub
            End If

        Case tsEnumPannelli.tsInstallaMSDE

            If AvailableSpace < RequiredSpace Then
                If MsgBox("Non c'è abbastanza spazio sulla unità prescelta per l'installazione! Proseguire?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, LabelMsgboxApplicazione) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' An empty sa password stops the SQL Server install even though a separate
            ' blank-password checkbox is passed on below.
            If _TXT_MSDEPWD_0.Text = "" Then
                MsgBox("Per proseguire l'installazione è necessario specificare una password per l'utente 'sa' ", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
                _TXT_MSDEPWD_0.Focus()
                Exit Sub
            End If

            ' This comparison is ordinal despite Option Compare Text, so "Secret" and "secret"
            ' do not count as matching.
            If String.Compare(_TXT_MSDEPWD_0.Text, _TXT_MSDEPWD_1.Text, StringComparison.Ordinal) <> 0 Then
                MsgBox("Digitare nuovamente la password", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
                Exit Sub
            End If

            ' The setup media folder depends on the SQL version and the bitness. For example,
            ' sql2012 on a 64-bit system gives strCurrentInstLocation & "\SQL2012\x64\". SQL 2005
            ' has a single folder, and that path is not passed to InstallaSql2005. A version
            ' matching no case leaves SourcePath empty.
            Dim SourcePath As String = ""
            Select Case SelectedSqlVersion
                Case sqlVersion.sql2005
                    SourcePath = strCurrentInstLocation & "\SQL2005\"

                Case sqlVersion.sql2008
                    If Is64bit Then
                        SourcePath = strCurrentInstLocation & "\SQL2008\x64\"
                    Else
                        SourcePath = strCurrentInstLocation & "\SQL2008\x86\"
                    End If

                Case sqlVersion.sql2008R2
                    If Is64bit Then
                        SourcePath = strCurrentInstLocation & "\SQL2008R2\x64\"
                    Else
                        SourcePath = strCurrentInstLocation & "\SQL2008R2\x86\"
                    End If

                Case sqlVersion.sql2012
                    If Is64bit Then
                        SourcePath = strCurrentInstLocation & "\SQL2012\x64\"
                    Else
                        SourcePath = strCurrentInstLocation & "\SQL2012\x86\"
                    End If
                Case sqlVersion.sql2014
                    If Is64bit Then
                        SourcePath = strCurrentInstLocation & "\SQL2014\x64\"
                    Else
                        SourcePath = strCurrentInstLocation & "\SQL2014\x86\"
                    End If
            End Select

            ' MdfPath stays empty when the data folder box is disabled. One trailing backslash is
            ' removed, so "D:\Data\" becomes "D:\Data". The 2005 call uses the text box directly,
            ' whether or not it is enabled.
            Dim MdfPath As String = ""
            If Txt_DirMSDE.Enabled Then
                If MDL_SETUP.Right(Txt_DirMSDE.Text, 1) = "\" Then Txt_DirMSDE.Text = MDL_SETUP.Left(Txt_DirMSDE.Text, Len(Txt_DirMSDE.Text) - 1)
                MdfPath = Txt_DirMSDE.Text
            End If

            ' All three navigation buttons stay disabled while the SQL installer runs, so the user
            ' cannot leave the panel. They are re-enabled after the install calls return.
            Cmd_Avanti.Enabled = False
            Cmd_Indietro.Enabled = False
            Cmd_Fine.Enabled = False

            Select Case SelectedSqlVersion

                Case sqlVersion.sql2005

                    ' The blank-password checkbox is converted to a Boolean by comparing its state
                    ' with Checked.
                    InstallaSql2005(TXT_INSTANCENAME.Text, _TXT_MSDEPWD_0.Text, Txt_DirMSDE.Text, CHK_BLANKPWD.CheckState = CheckState.Checked)
                    InstallSqlManagStudio()

                Case sqlVersion.sql2008, sqlVersion.sql2008R2, sqlVersion.sql2012, sqlVersion.sql2014

                    InstallaSql(TXT_INSTANCENAME.Text, _TXT_MSDEPWD_0.Text, MdfPath, CHK_BLANKPWD.CheckState = CheckState.Checked, SourcePath, SelectedSqlVersion)

            End Select

            ' After the SQL Server install, the mode is forced to server install and the wizard
            ' returns to the destination folder panel. The normal server install path then
            ' follows.
            InstallMode = tsEnumInstallType.tsInstallServer
            ActivatePanel(tsEnumPannelli.tsScegliLocale)
            Cmd_Avanti.Enabled = True

            Cmd_Indietro.Enabled = True
            Cmd_Fine.Enabled = True
            MsgBox("Installazione di Sql Server terminata.", MsgBoxStyle.Information, Me.Text)

        Case tsEnumPannelli.tsRestoreVuoto

            ' Option 1 means no database is installed. Otherwise, option 0 restores the empty
            ' GAMMACQ database under the name the user typed.
            If _OPT_INDDATABASE_1.Checked Then

                LBL_STATUS.Text = "Nessun database installato"
                If MsgBox("Non verrà installato nessun database.Proseguire?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, LabelMsgboxApplicazione) = MsgBoxResult.Yes Then

                    ActivatePanel(tsEnumPannelli.tsInstallaModuli)
                End If
            Else
                If NVL(TXT_DBVUOTO.Text, "") = "" Then
                    MsgBox("Definire un nome per il database da ripristinare", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
                    Exit Sub
                End If

                If MsgBox("Sei sicuro di voler creare il nuovo database?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, LabelMsgboxApplicazione) = MsgBoxResult.Yes Then
                    CMD_ADVRESTORE.Visible = False

                    LBL_STATUS.Text = "Inizializzazione motore SQL..."
                    System.Windows.Forms.Application.DoEvents()

                    'Ripristino database vuoto
                    If _OPT_INDDATABASE_0.Checked Then

                        Dim DbBackup As String = ""
                        ' Two locations are checked for the backup. The ApplicationPath copy is
                        ' checked second, so it wins when both exist.
                        If System.IO.File.Exists(strCurrentInstLocation & "\Backup\GAMMACQ.bak") Then DbBackup = strCurrentInstLocation & "\Backup\GAMMACQ.bak"
                        If System.IO.File.Exists(ApplicationPath & "\Backup\GAMMACQ.bak") Then DbBackup = ApplicationPath & "\Backup\GAMMACQ.bak"

                        ' When neither copy is found, the user is asked to browse for the file.
                        If Not File.Exists(DbBackup) Then
                            CmnDlgOpen.Title = "Percorso file di backup GAMMACQ.bak"
                            CmnDlgOpen.InitialDirectory = strCurrentInstLocation & "\"
                            CmnDlgOpen.ShowDialog()
                            ' The chosen file is accepted only if its name ends with the 11
                            ' characters "GAMMACQ.bak", compared without regard to case.
                            ' Cancelling the dialog leaves FileName empty, so the panel stays put
                            ' with an error.
                            If CmnDlgOpen.FileName <> "" And UCase(MDL_SETUP.Right(CmnDlgOpen.FileName, 11)) = UCase("GAMMACQ.bak") Then
                                DbBackup = CmnDlgOpen.FileName
                            Else
                                MsgBox("Percorso database non valido", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
                                Exit Sub
                            End If
                        End If

                        Dim Info As New System.IO.FileInfo(Trim(DbBackup))

                        ' These shared fields give the target .mdf and _log.ldf paths in the SQL
                        ' Server data folder. They are set before the restore, whose call receives
                        ' only the server, database name, backup file name and full path.
                        BackupDataPhysicalFile = SQLServerDataPath & "\" & Trim(TXT_DBVUOTO.Text) & ".mdf"
                        BackupLogPhysicalFile = SQLServerDataPath & "\" & Trim(TXT_DBVUOTO.Text) & "_log.ldf"

                        DisableButtons()

                        Bar_Progress.Visible = True
                        ' DoEvents lets the status label and progress bar repaint before the
                        ' restore blocks the UI thread.
                        Me.Cursor = Cursors.AppStarting
                        LBL_STATUS.Text = "Ripristino database..."
                        System.Windows.Forms.Application.DoEvents()

                        ' The restore returns no result. Success is judged afterwards by actually
                        ' connecting to the new database.
                        Engine.Restore_database(ComputerName(), Trim(TXT_DBVUOTO.Text), Info.Name, Info.FullName)

                        EnableButtons()

                        Me.Cursor = Cursors.Default
                        Bar_Progress.Visible = False
                        LBL_STATUS.Text = "Creazione database completata"
                        Me.Cursor = Cursors.Default
                        System.Windows.Forms.Application.DoEvents()

                        ' A failed connection test leaves the wizard on this panel, so the user
                        ' can retry or choose another option.
                        If Not TestConnessioneDB(False, TXT_DBVUOTO.Text) Then
                            MsgBox("La creazione del database non è andata a buon fine. Il database non è stato creato.", MsgBoxStyle.Critical, LabelMsgboxApplicazione)
                            Exit Sub
                        End If

                    End If

                    ActivatePanel(tsEnumPannelli.tsInstallaModuli)
                End If
            End If

        Case tsEnumPannelli.tsScegliCrystal
            ' Appending "" turns Nothing into an empty string, so one comparison catches both an
            ' unset and an empty path.
            If "" = CrystalDirectoryServer & "" Then
                MsgBox("Specificare la Directory Crystal sul Server", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
                Exit Sub
            End If
            If Not Directory.Exists(CrystalDirectoryServer) Then
                MsgBox("Directory Crystal non trovata o non raggiungibile", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
                Exit Sub
            End If

            ' The Crystal folder is stored in the destination landatia.ini under [Directory].
            ' Server selection comes next.
            WriteIniValue(DestinationDirectory & "\FRAMEWORK\EXE\landatia.ini", "Directory", "DirectoryCrystal", CrystalDirectoryServer)
            ActivatePanel(tsEnumPannelli.tsScegliServer)
        Case tsEnumPannelli.tsScegliServer

            SourceDirectory = Trim(Txt_DirServer.Text)
            If "" = SourceDirectory & "" Then
                MsgBox("Specificare la Directory Server.", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
                Exit Sub
            End If
            If Not Directory.Exists(SourceDirectory) Then
                MsgBox("Directory Server non trovata o non raggiungibile.", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
                Exit Sub
            End If
            ' A source folder counts as a valid server share only if it contains a FRAMEWORK
            ' subfolder.
            If Not Directory.Exists(SourceDirectory & "\FRAMEWORK") Then
                MsgBox("La directory non è valida.", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
                Exit Sub
            End If

            WriteIniValue(DestinationDirectory & "\FRAMEWORK\EXE\landatia.ini", "Directory", "DirectorySource", SourceDirectory)

            ' Records that files will come from a server share rather than local media.
            InstallFromServer = True

            ActivatePanel(tsEnumPannelli.tsConnessione)

        Case tsEnumPannelli.tsScegliScript
            ScriptDirectory = Trim(Txt_DirScript.Text)
            If "" = ScriptDirectory & "" Then
                MsgBox("Specificare la directory che contiene gli Script SQL.", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
                Exit Sub
            End If
            If Not Directory.Exists(ScriptDirectory) Then
                MsgBox("Directory script non trovata o non raggiungibile", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
                Exit Sub
            End If

            ' The script folder goes to the per-user VB settings in the registry through
            ' SaveSetting, not to landatia.ini like the other paths.
            SaveSetting(LabelApplicazione, "Directory", "DirectoryScript", ScriptDirectory)
            ActivatePanel(tsEnumPannelli.tsScript)
        Case tsEnumPannelli.tsConnessione

            ' An empty password is allowed only after an explicit confirmation. DefaultButton2
            ' makes No the default answer.
            If Txt_SaPassword.Text = "" Then
                If MsgBox("L'installazione con password vuota per l'utente SQL """ & Txt_SaLogin.Text & """ non è consentita." & vbCrLf &
                          "La fase di aggiornamento del database potrebbe essere compromessa." & vbCrLf &
                          "Impostare una password per l'utente SQL """ & Txt_SaLogin.Text & """ da Management Studio." & vbCrLf & vbCrLf & "Si desidera proseguire comunque nell'installazione?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, LabelMsgboxApplicazione) = MsgBoxResult.No Then Exit Sub
            End If

            ' From here until the method returns, errors are ignored. Failures inside the
            ' connection test, the ini writes or CaricaDatabase fall through to the next statement
            ' instead of reaching ShowError.
            On Error Resume Next

            DisableButtons()

            ' Server and database modes test a connection to the server itself. Client mode tests
            ' a connection to a named database further down.
            If InstallMode = tsEnumInstallType.tsInstallServer Or InstallMode = tsEnumInstallType.tsInstallDatabase Then

                Me.Cursor = Cursors.AppStarting
                DisableButtons()

                SaLogin = Trim(Txt_SaLogin.Text)
                SaPassword = Trim(Txt_SaPassword.Text)
                SaWorkstation = Trim(Txt_SaWorkstation.Text)
                Dim teste As Boolean = TestConnessione(True)

                If teste = True Then
                    Me.Cursor = Cursors.Default
                    If InstallMode = tsEnumInstallType.tsInstallServer Then
                        ' Only server mode writes the connection settings. The date format is read
                        ' from the server through GetDateFormatCLI, while the failure path below
                        ' writes a fixed "us_english".
                        WriteIniINFO(Trim(Txt_SaWorkstation.Text), SaLogin, SaPassword, GetDateFormatCLI(Trim(Txt_SaWorkstation.Text), SaLogin, SaPassword), "TeamSa", "")
                    End If
                    EnableButtons()

                    ' Database-only mode continues with script selection. Server mode first looks
                    ' for an existing compatible database.
                    If InstallMode = tsEnumInstallType.tsInstallDatabase Then
                        ActivatePanel(tsEnumPannelli.tsScegliScript)
                    Else
                        DisableButtons()
                        If CaricaDatabase() Then
                            EnableButtons()
                            ActivatePanel(tsEnumPannelli.tsInstallaModuli)
                        Else
                            ' When no compatible database is found, OK leads to the empty-database
                            ' restore panel and Cancel goes straight to module installation.
                            If MsgBox("Non è stato rilevato alcun database compatibile con " & LabelApplicazione & ". E' possibile creare un database eseguendo il ripristino da un file di backup. Premere 'OK' nel caso in cui si voglia eseguire il ripristino ora, altrimenti premere 'Annulla'.", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, LabelMsgboxApplicazione) = MsgBoxResult.Ok Then
                                EnableButtons()
                                ActivatePanel(tsEnumPannelli.tsRestoreVuoto)
                            Else
                                EnableButtons()
                                ActivatePanel(tsEnumPannelli.tsInstallaModuli)
                            End If
                        End If
                    End If
                    Exit Sub

                Else
                    EnableButtons()
                    Me.Cursor = Cursors.Default
                    ' The user may go on without a working connection. The typed credentials are
                    ' still saved, so they can be corrected later.
                    If MsgBox("Impossibile stabilire una connessione con SQL Server." & vbCrLf & "Controllare i parametri di connessione." & vbCrLf & "Si desidera proseguire comunque nell'installazione?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, LabelMsgboxApplicazione) = MsgBoxResult.No Then Exit Sub
                    SaLogin = Trim(Txt_SaLogin.Text)
                    SaPassword = Trim(Txt_SaPassword.Text)
                    SaWorkstation = Trim(Txt_SaWorkstation.Text)
                    If InstallMode = tsEnumInstallType.tsInstallServer Then
                        WriteIniINFO(SaWorkstation, SaLogin, SaPassword, "us_english", "TeamSa", "")
                    End If

                    ActivatePanel(tsEnumPannelli.tsInstallaModuli)

                End If
            End If

            If InstallMode = tsEnumInstallType.tsInstallClient Then

                DisableButtons()
                Me.Cursor = Cursors.AppStarting

                Dim Cn As SqlClient.SqlConnection
                ' Client mode checks the connection against the specific database named in
                ' Txt_Database.
                Cn = OpenADOConnect("Microsoft SQL Server 2005", Trim(Txt_SaWorkstation.Text), Trim(Txt_Database.Text), Trim(Txt_SaLogin.Text), Trim(Txt_SaPassword.Text))

                EnableButtons()

                Me.Cursor = Cursors.Default
                ' A connection that is Nothing and one that is still Closed are both treated as
                ' failures. Each path disposes of any connection it received.
                If Cn Is Nothing Then
                    If MsgBox("Non è possibile stabilire una connessione con il database." & vbCrLf & "Si desidera proseguire comunque nell'installazione?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, LabelMsgboxApplicazione) = MsgBoxResult.No Then Exit Sub
                Else
                    If Cn.State = ConnectionState.Closed Then
                        If MsgBox("Non è possibile stabilire una connessione con il database." & vbCrLf & "Si desidera proseguire comunque nell'installazione?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, LabelMsgboxApplicazione) = MsgBoxResult.No Then Cn.Dispose() : Exit Sub
                    End If
                End If
                If Cn IsNot Nothing Then Cn.Dispose()

                SaLogin = Trim(Txt_SaLogin.Text)
                SaPassword = Trim(Txt_SaPassword.Text)
                SaWorkstation = Trim(Txt_SaWorkstation.Text)
                ' Unlike server mode, client mode writes the database name as the last argument of
                ' WriteIniINFO.
                WriteIniINFO(Trim(Txt_SaWorkstation.Text), SaLogin, SaPassword, GetDateFormatCLI(Trim(Txt_SaWorkstation.Text), SaLogin, SaPassword), "TeamSa", Trim(Txt_Database.Text))
                ActivatePanel(tsEnumPannelli.tsInstallaModuli)

            End If

        Case tsEnumPannelli.tsRestore

            ' The restore is allowed only when the current SQL connection targets this machine,
            ' compared without regard to case.
            If UCase(SaWorkstation) <> UCase(ComputerName) Then
                MsgBox("Attualmente connessi con SQL server su " & SaWorkstation & ". Questa operazione è consentita esclusivamente utilizzando una connessione locale.", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
                Exit Sub
            End If

            ' The inputs are checked in order and only the first problem is reported. Each failure
            ' leaves the wizard on this panel.
            If Trim(Txt_BackupPath2.Text) = "" Then
                MsgBox("Specificare un percorso valido per il file di backup", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)

            ElseIf Not System.IO.File.Exists(Txt_BackupPath2.Text) Then
                MsgBox("Il file specificato non esiste o non è raggiungibile", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
            ElseIf Trim(Txt_BackupDataPhysicalFile2.Text) = "" Then
                MsgBox("Specificare un percorso valido per il file dati.", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
            ElseIf Trim(Txt_BackupLogPhysicalFile2.Text) = "" Then
                MsgBox("Specificare un percorso valido per il file di log.", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
            Else

                If MsgBox("Sei sicuro di voler creare il nuovo database?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, LabelMsgboxApplicazione) = MsgBoxResult.Yes Then
                    'creo il nuovo database
                    Dim Info As New System.IO.FileInfo(Trim(Txt_BackupPath2.Text))

                    BackupDataPhysicalFile = Trim(Txt_BackupDataPhysicalFile2.Text)
                    BackupLogPhysicalFile = Trim(Txt_BackupLogPhysicalFile2.Text)

                    ' The backup tab and the buttons are locked for the duration of the restore.
                    Disable_Tab_Backup()
                    DisableButtons()
                    Bar_Progress.Visible = True
                    Me.Cursor = Cursors.AppStarting

                    System.Windows.Forms.Application.DoEvents()

                    ' Enable_Tab_Backup and EnableButtons run only when this call returns. An
                    ' error raised inside it jumps to bye.
                    Engine.Restore_database(ComputerName(), Trim(Txt_DatabaseName2.Text), Info.Name, Info.FullName)

                    EnableButtons()
                    Me.Cursor = Cursors.Default
                    Enable_Tab_Backup()
                    Bar_Progress.Visible = False


                    ' The connection test decides whether the restore worked. After a failure,
                    ' database-only mode stays on this panel, while other modes move on to module
                    ' installation.
                    If Not TestConnessioneDB(False, Trim(Txt_DatabaseName2.Text)) Then
                        MsgBox("La creazione del database non è andata a buon fine. Il database non è stato creato. Procedere con il ripristino tramite Enterprise Manager di Microsoft SQL Server.", MsgBoxStyle.Critical, LabelMsgboxApplicazione)
                        If InstallMode <> tsEnumInstallType.tsInstallDatabase Then
                            ActivatePanel(tsEnumPannelli.tsInstallaModuli)
                        End If
                        Exit Sub
                    End If
                    ActivatePanel(tsEnumPannelli.tsScript)

                End If

            End If

        Case tsEnumPannelli.tsScript

            ' In database-only mode the script panel leads to the restore panel. In every other
            ' mode it leads to module installation.
            If InstallMode = tsEnumInstallType.tsInstallDatabase Then
                ActivatePanel(tsEnumPannelli.tsRestore)
            Else
                ActivatePanel(tsEnumPannelli.tsInstallaModuli)
            End If

        Case tsEnumPannelli.tsInstallaModuli

            ' The optional customization object can cancel this step by setting exitFlag in its
            ' hook. The hook gets the destination and the installed version and build.
            If Not ClsCustom Is Nothing Then

                Dim exitFlag As Boolean = False

                If InstallMode = tsEnumInstallType.tsInstallClient Or InstallMode = tsEnumInstallType.tsInstallServer Then

                    ' Client and server modes call BeforeInstall. Every other mode, including
                    ' database-only, calls BeforeUninstall.
                    ClsCustom.BeforeInstall(exitFlag, DestinationDirectory, versioneInstallata, buildInstallata)
                Else
                    ClsCustom.BeforeUninstall(exitFlag, DestinationDirectory, versioneInstallata, buildInstallata)
                End If

                If exitFlag Then Exit Sub

            End If

            LST_RIEPILOGO.Visible = False

            ' The JALVOTRO_SPRINT flag decides whether an image or the module list view is shown.
            If JALVOTRO_SPRINT Then
                Img_ModuliGS.Visible = True
                Lvw_Moduli.Visible = False
            Else
                Lvw_Moduli.Visible = True
                Img_ModuliGS.Visible = False
            End If


            If InstallMode = tsEnumInstallType.tsInstallClient Then
                ' Reads the installer's own landatia.ini but writes the destination's. Source and
                ' Crystal folders are filled in only when the installer's ini lacks them.
                If ReadIniValue(ApplicationPath & "\landatia.ini", "Directory", "DirectorySource", False) = "" Then WriteIniValue(DestinationDirectory & "\FRAMEWORK\EXE\landatia.ini", "Directory", "DirectorySource", SourceDirectory)
                If ReadIniValue(ApplicationPath & "\landatia.ini", "Directory", "DirectoryCrystal", False) = "" Then WriteIniValue(DestinationDirectory & "\FRAMEWORK\EXE\landatia.ini", "Directory", "DirectoryCrystal", CrystalDirectoryServer)
            End If

            If InstallMode = tsEnumInstallType.tsInstallServer Then
                'forza l'individuazione di un dvd
                If Not Directory.Exists(SourceDirectory) Then
                    Dim Unita As DriveInfo = Nothing
                    For Each Unita In DriveCollection
                        If Unita.DriveType = DriveType.CDRom Then
                            If Directory.Exists(Unita.Name & "\SolraDex Software\" & LabelApplicazione) Then
                                GoTo NEW_DVD
                            End If
                        End If
                    Next
                    ' When no disc is found, OK calls the Next button handler again to retry the
                    ' whole step. Both answers then leave this call.
                    If MsgBox("Inserire il dischetto d'installazione e premere OK", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, LabelMsgboxApplicazione) = MsgBoxResult.Ok Then
                        Cmd_Avanti_Click(Cmd_Avanti, New System.EventArgs)
                    End If
                    Exit Sub
NEW_DVD:
                    SourceDirectory = Unita.Name & "\SolraDex Software\" & LabelApplicazione
                    CrystalDirectoryServer = Unita.Name & "\Windows\Crystal"
                End If

                ' CrystalDirectory, not CrystalDirectoryServer, is what gets written here.
                WriteIniValue(DestinationDirectory & "\FRAMEWORK\EXE\landatia.ini", "Directory", "DirectoryCrystal", CrystalDirectory)
            End If

            DisableButtons()

            'controllo directory
            If Not Directory.Exists(DestinationDirectory) Then
                MsgBox("Directory destinazione inesistente o irraggiungibile: " & DestinationDirectory, MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
                EnableButtons()
                Exit Sub
            End If

            If InstallMode = tsEnumInstallType.tsInstallClient Or InstallMode = tsEnumInstallType.tsInstallServer Then

                ' Services are stopped before files are copied. The early exit for a missing
                ' source restarts them, so they are not left stopped.
                StopServices()

                If Not Directory.Exists(SourceDirectory) Then
                    MsgBox("Directory sorgente inesistente o irraggiungibile: " & SourceDirectory, MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
                    StartServices()
                    EnableButtons()
                    Exit Sub
                End If

                Dim Moduli() As MDL_APIDEC.Modulo = Engine.GetModuli()

                Install(Moduli)

                ' The customization hook receives True when ErroriInstallazione is False, that is,
                ' when the install reported no errors.
                If Not ClsCustom Is Nothing Then ClsCustom.AfterInstall(Not ErroriInstallazione)

                StartServices()

            Else
                'rimozione

                CaricaProcessi()
                ' On removal, services are stopped after the process list is loaded and are not
                ' restarted.
                StopServices()
                Dim Moduli() As MDL_APIDEC.Modulo = Engine.GetModuli()
                Uninstall(Moduli)
                If Not ClsCustom Is Nothing Then ClsCustom.AfterUninstall(Not ErroriInstallazione)

            End If

            ' When the engine has been told to stop, the wizard stays on the modules panel.
            If Engine.StopExecution Then Exit Sub

            If InstallMode = tsEnumInstallType.tsInstallUninstall Then
                SetLbl_Commento("Rimozione completata!")
                ActivatePanel(tsEnumPannelli.tsFine)

            Else
                ' After an install the wizard goes on to the prerequisites panel and brings its
                ' frame to the front.
                ActivatePanel(tsEnumPannelli.tsPrerequisiti)
                _Fme_12.BringToFront()
            End If

            ' From now on, pressing Enter on the form activates the Finish button.
            Me.AcceptButton = Cmd_Fine

        Case tsEnumPannelli.tsPrerequisiti
            ' System DLLs are copied only on a server OS. OnExecution is True for the duration of
            ' the copy.
            If IsOSserver Then
                Lbl_CopiaInCorso.Text = "Installazione file di sistema in corso..."
                lbl_AggSystem32.Text = ""
                Bar_Progress.Value = 0
                Bar_Progress.Visible = True
                Label12.Visible = True
                lbl_AggSystem32.Visible = True
                System.Windows.Forms.Application.DoEvents()
                OnExecution = True
                Engine.CopyDLLSystem32()
                OnExecution = False
                Bar_Progress.Visible = False
            End If
            ActivatePanel(tsEnumPannelli.tsFine)
        Case tsEnumPannelli.tsRequisitiMinimiInstallazione

            ' When any requirement check fails, the user must confirm to go on, with No as the
            ' default answer.
            If Not IsValidProduct Or _
                Not IsReqMinVer Or _
                Not IsMajorVer Or _
                Not IsValidPath Or _
                Not IsCloseTask Or _
                Not IsValidSystem Then

                If MsgBox("Attenzione prima di proseguire è necessario controllare che siano soddisfatti tutti i requisiti minimi d'installazione ! " & vbCrLf & "Si desidera procedere comunque? (NON CONSIGLIATO)", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Avviso") = MsgBoxResult.No Then Exit Sub

            End If

            WriteIniValue(DestinationDirectory & "\FRAMEWORK\EXE\landatia.ini", "Directory", "DirectoryDestination", DestinationDirectory)

            If InstallMode = tsEnumInstallType.tsInstallServer Then

                ' In server mode the destination also serves as the source for later client
                ' installs.
                WriteIniValue(DestinationDirectory & "\FRAMEWORK\EXE\landatia.ini", "Directory", "DirectorySource", DestinationDirectory)

                ' The connection panel appears only when the ini lacks a driver name or a date
                ' format. Otherwise the wizard goes straight to module installation.
                If ReadIniValue(DestinationDirectory & "\Framework\Exe\Landatia.ini", "Datasource", "DRIVER_name", False) = "" Then
                    ActivatePanel(tsEnumPannelli.tsConnessione)
                    Exit Sub
                End If

                If ReadIniValue(DestinationDirectory & "\Framework\Exe\Landatia.ini", "Database", "Date_Format", False) = "" Then
                    ActivatePanel(tsEnumPannelli.tsConnessione)
                    Exit Sub
                End If
                ActivatePanel(tsEnumPannelli.tsInstallaModuli)
                Exit Sub
            End If

            ' The checks run in order and the first missing item picks the panel: Crystal folder,
            ' then server folder, then connection settings. When all are present, module
            ' installation follows. Other modes reach no ActivatePanel call in this branch.
            If InstallMode = tsEnumInstallType.tsInstallClient Then
                If CrystalDirectoryServer = "" Then ActivatePanel(tsEnumPannelli.tsScegliCrystal) : Exit Sub
                If Not Directory.Exists(CrystalDirectoryServer) Then ActivatePanel(tsEnumPannelli.tsScegliCrystal) : Exit Sub

                If SourceDirectory = "" Then ActivatePanel(tsEnumPannelli.tsScegliServer) : Exit Sub
                If Not Directory.Exists(SourceDirectory) Then ActivatePanel(tsEnumPannelli.tsScegliServer) : Exit Sub
                If ReadIniValue(DestinationDirectory & "\Framework\Exe\Landatia.ini", "Datasource", "DRIVER_name", False) = "" Then ActivatePanel(tsEnumPannelli.tsConnessione) : Exit Sub
                If ReadIniValue(DestinationDirectory & "\Framework\Exe\Landatia.ini", "Database", "Date_Format", False) = "" Then ActivatePanel(tsEnumPannelli.tsConnessione) : Exit Sub
                ActivatePanel(tsEnumPannelli.tsInstallaModuli)
                Exit Sub
            End If


        ' The final panel needs no checks.
        Case tsEnumPannelli.tsFine

    End Select

    Exit Sub

bye:
    ' Errors reach this point only while On Error GoTo bye is still in force, that is, in branches
    ' that never switched to Resume Next.
    ShowError(Err, "BeforeChangePanel")

End Sub


    ''' <summary>
    ''' The backup and restore tabs stay locked while a restore runs.
    ''' </summary>
    Friend Sub Disable_Tab_Backup()
        Tab_Backup.Enabled = False
    End Sub

    ''' <summary>
    ''' Releases the lock taken by Disable_Tab_Backup once Restore_database has returned, before the
    ''' restore result is checked.
    ''' </summary>
    Friend Sub Enable_Tab_Backup()
        Tab_Backup.Enabled = True
    End Sub

End Class
