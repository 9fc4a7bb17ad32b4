' Runs the setup wizard's form life cycle. Load works out the edition from the executable name,
' resets the shared flags, creates the engine, lists the CD-ROM drives, picks the destination
' folder and then calls Main. The first Activated chooses the starting panel, and in automatic
' mode can go straight into the modules step. The Back button maps each panel to the one before it
' according to InstallMode. Finish either uninstalls shortcuts and registration, or creates
' shortcuts and saves the install log. FormClosed releases the shared objects and deletes the
' setupincorso marker. Load must set PrimaVolta and DestinationDirectory before Activated reads
' them, and Option Compare Text makes every string "=" here case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32

Partial Friend Class FRM_SETUP
    Inherits System.Windows.Forms.Form

    'Riferimento al motore del setup
    'Indica se il form è attivo per la prima volta

    Private Sub Cmd_Fine_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Fine.Click
        ' Any failure jumps to gestione_errori, which shows the error and closes the form without
        ' the End statement.
        On Error GoTo gestione_errori

        ' Finish only completes the setup on the final panel. On every other panel it acts as a
        ' cancel.
        If PannelloCorrente = tsEnumPannelli.tsFine Then
            If System.IO.File.Exists(Environ("TEMP") & "\ScriptLog.ini") Then
                System.IO.File.Delete(Environ("TEMP") & "\ScriptLog.ini")
            End If
            ' Uninstall removes the .lnk shortcuts named after LabelApplicazione from the common
            ' start menu and the common desktop, if they exist, and then unregisters the
            ' application.
            If InstallMode = tsEnumInstallType.tsInstallUninstall Then
                Dim StartupFolder As String
                Dim DeskTopfolder As String
                StartupFolder = GetSpecialFolder(SHFolder.fldrCommonStartMenu)
                If System.IO.File.Exists(StartupFolder & "\" & LabelApplicazione & ".lnk") Then System.IO.File.Delete(StartupFolder & "\" & LabelApplicazione & ".lnk")
                DeskTopfolder = GetSpecialFolder(SHFolder.fldrCommonDeskTopDir)
                If System.IO.File.Exists(DeskTopfolder & "\" & LabelApplicazione & ".lnk") Then System.IO.File.Delete(DeskTopfolder & "\" & LabelApplicazione & ".lnk")

                On Error GoTo gestione_errori

                UnregisterApplication()
                ' Close comes before End, so the FormClosed cleanup gets its chance to run before
                ' End terminates the process.
                Me.Close()
                End
            Else
                ' Shortcuts to Framework\exe\Startup.exe are created on the all-users desktop and
                ' start menu only when the checkbox is ticked.
                If Chk_Shortcut.CheckState = CheckState.Checked Then
                    CreateShellLink(DestinationDirectory & "\Framework\exe\Startup.exe", "AllUsersDesktop", "", LabelApplicazione, False, "$(Programs)", True)
                    CreateShellLink(DestinationDirectory & "\Framework\exe\Startup.exe", "AllUsersStartMenu", "", LabelApplicazione, False, "$(Programs)", True)
                End If

                Dim TextStream As System.IO.StreamWriter
                ' Dots are stripped from the version for the log name. For example, version
                ' "3.2.1" with build 45 gives LogInstallazione321_45.txt. The False argument
                ' overwrites any previous file with that name.
                TextStream = New System.IO.StreamWriter(DestinationDirectory & "\Framework\exe\LogInstallazione" & Replace(VERSIONE_SETUP, ".", "", , , VB.CompareMethod.Text) & "_" & BUILD_SETUP & ".txt", False)
                TextStream.Write(Txt_ErroriInst.Text)
                TextStream.Close()
                TextStream = Nothing
                Me.Close()
                End
            End If
        Else
            ' Database-only mode closes at once. Every other mode asks for confirmation first, and
            ' answering No leaves the wizard where it was.
            If Not (InstallMode = tsEnumInstallType.tsInstallDatabase) Then
                If MsgBox("Uscendo dal programma l'installazione non sarà completata. Uscire?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, LabelMsgboxApplicazione) = MsgBoxResult.Yes Then
                    Me.Close()
                    End
                End If
            Else
                Me.Close()
                End
            End If
        End If
        Exit Sub
gestione_errori:
        ' After the error is shown the form is closed, but the process is not ended with End.
        Call ShowError(Err, "Cmd_Fine_Click")

        Me.Close()
    End Sub

    ''' <summary>
    ''' Back chooses the previous panel from the current one and, for some panels, from InstallMode.
    ''' On the welcome and final panels it does nothing.
    ''' </summary>
    Private Sub Cmd_Indietro_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Indietro.Click
        On Error GoTo gestione_errori

        Select Case PannelloCorrente
            Case tsEnumPannelli.tsBenvenuto
            Case tsEnumPannelli.tsScegliLocale
                Call ActivatePanel(tsEnumPannelli.tsBenvenuto)
            Case tsEnumPannelli.tsScegliCrystal
                Call ActivatePanel(tsEnumPannelli.tsScegliLocale)
            Case tsEnumPannelli.tsScegliServer
                Call ActivatePanel(tsEnumPannelli.tsScegliLocale)
            Case tsEnumPannelli.tsScegliScript
                Call ActivatePanel(tsEnumPannelli.tsConnessione)
            Case tsEnumPannelli.tsConnessione
                ' From the connection panel, database mode goes back to welcome. Uninstall, server
                ' and client modes all go back to the locale panel.
                Select Case InstallMode
                    Case tsEnumInstallType.tsInstallUninstall, tsEnumInstallType.tsInstallServer
                        Call ActivatePanel(tsEnumPannelli.tsScegliLocale)
                    Case tsEnumInstallType.tsInstallClient
                        Call ActivatePanel(tsEnumPannelli.tsScegliLocale)
                    Case tsEnumInstallType.tsInstallDatabase
                        Call ActivatePanel(tsEnumPannelli.tsBenvenuto)
                End Select
            ' Next is re-enabled when leaving the restore panel. Database mode returns to the
            ' script panel, and other modes return to the empty-restore panel.
            Case tsEnumPannelli.tsRestore
                Cmd_Avanti.Enabled = True
                If InstallMode = tsEnumInstallType.tsInstallDatabase Then
                    Call ActivatePanel(tsEnumPannelli.tsScript)
                Else
                    Call ActivatePanel(tsEnumPannelli.tsRestoreVuoto)
                End If
            Case tsEnumPannelli.tsRestoreVuoto
                Call ActivatePanel(tsEnumPannelli.tsConnessione)
            ' From the script panel the target depends on the mode. Database mode goes to script
            ' choice, server goes to connection, and any other mode goes to the locale panel.
            Case tsEnumPannelli.tsScript
                If InstallMode = tsEnumInstallType.tsInstallDatabase Then
                    Call ActivatePanel(tsEnumPannelli.tsScegliScript)
                Else
                    If InstallMode = tsEnumInstallType.tsInstallServer Then
                        Call ActivatePanel(tsEnumPannelli.tsConnessione)
                    Else
                        Call ActivatePanel(tsEnumPannelli.tsScegliLocale)
                    End If
                End If
            Case tsEnumPannelli.tsInstallaModuli
                Cmd_Avanti.Enabled = True
                ' Client mode goes back to the minimum-requirements panel. Uninstall goes to the
                ' locale panel. In database mode no branch matches, so the panel does not change.
                If InstallMode = tsEnumInstallType.tsInstallClient Or InstallMode = tsEnumInstallType.tsInstallServer Then
                    If InstallMode = tsEnumInstallType.tsInstallServer Then
                        ' In server mode, going back from the modules panel goes to the connection
                        ' panel unless Landatia.ini already holds both DRIVER_name and
                        ' Date_Format.
                        If ReadIniValue(DestinationDirectory & "\Framework\Exe\Landatia.ini", "Datasource", "DRIVER_name", False) = "" Then
                            Call ActivatePanel(tsEnumPannelli.tsConnessione)
                        Else
                            If ReadIniValue(DestinationDirectory & "\Framework\Exe\Landatia.ini", "Database", "Date_Format", False) = "" Then
                                Call ActivatePanel(tsEnumPannelli.tsConnessione)
                            Else
                                Call ActivatePanel(tsEnumPannelli.tsRequisitiMinimiInstallazione)
                            End If
                        End If
                    Else
                        Call ActivatePanel(tsEnumPannelli.tsRequisitiMinimiInstallazione)
                    End If
                Else
                    If InstallMode = tsEnumInstallType.tsInstallUninstall Then
                        Call ActivatePanel(tsEnumPannelli.tsScegliLocale)
                    End If
                End If
            Case tsEnumPannelli.tsInstallaMSDE
                Call ActivatePanel(tsEnumPannelli.tsBenvenuto)
            Case tsEnumPannelli.tsPrerequisiti
                Call ActivatePanel(tsEnumPannelli.tsInstallaModuli)
            Case tsEnumPannelli.tsRequisitiMinimiInstallazione
                ' Open reports are closed before leaving the requirements panel for the locale
                ' panel.
                Call CloseAllReport()
                Call ActivatePanel(tsEnumPannelli.tsScegliLocale)
            Case tsEnumPannelli.tsFine
        End Select
        Exit Sub
gestione_errori:
        Call ShowError(Err, "Cmd_Indietro_Click")
    End Sub

    ''' <summary>
    ''' Activated fires every time the form regains focus. PrimaVolta, set True in Load, lets the
    ''' body run only on the first activation.
    ''' </summary>
    Private Sub FRM_SETUP_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        Dim lIstanzia As Boolean
        On Error GoTo gestione_errori
        lIstanzia = False

        If PrimaVolta Then
            PrimaVolta = False
        Else
            Exit Sub
        End If

        ' The five list pictures all start with image index 3 of ImageList1.
        picList.Image = ImageList1.Images(3)
        picLstComp.Image = ImageList1.Images(3)
        picListPath.Image = ImageList1.Images(3)
        picListUser.Image = ImageList1.Images(3)
        picListSistema.Image = ImageList1.Images(3)
        PosizionaLblInstall()
        Me.Text = LabelApplicazione & " Setup - versione " & VERSIONE_SETUP & " (" & strUtente & ")"
        GetVersione()
        ' lIstanzia starts False and is passed to ClsCustom.Start. If it comes back True, the form
        ' is disposed and nothing further runs.
        If Not (ClsCustom Is Nothing) Then
            ClsCustom.Start(lIstanzia, InstallMode = tsEnumInstallType.tsInstallUninstall, JALVOTRO_SPRINT, VERSIONE_SETUP)
        End If

        If lIstanzia Then
            Me.Dispose()
            Exit Sub
        End If

        ' A setup that is already marked as started skips the welcome page and goes straight to
        ' the locale panel.
        If SetupAlreadyStarted Then
            Call ActivatePanel(tsEnumPannelli.tsScegliLocale)
            Exit Sub
        End If

        ' In automatic mode a non-admin user's stored credentials are read and RunAs is tried. If
        ' the relaunch succeeds, this instance closes. If reading the credentials or the relaunch
        ' fails, the flow continues and the title is marked as non-admin.
        If Authomatic And Not UtenteIsAdmin Then
            If GetCredenziali() Then
                If RunAs(INI_UserName, INI_Dominio, INI_Password, False) Then
                    Call Me.Close()
                    Exit Sub
                End If
            End If
        End If
        If Not UtenteIsAdmin Then Me.Text = LabelApplicazione & " Setup - versione " & VERSIONE_SETUP & " (UTENTE NON ADMIN)"
        If Authomatic = False Then
            Call ActivatePanel(tsEnumPannelli.tsBenvenuto)
        Else
            ' Automatic uninstall goes straight to the modules panel. Any other automatic run is
            ' forced to client mode and checked in order: the Crystal server folder must be
            ' non-empty and exist, then the source folder must be non-empty and exist. The first
            ' check that fails opens the panel where that folder is chosen.
            If InstallMode = tsEnumInstallType.tsInstallUninstall Then
                Call ActivatePanel(tsEnumPannelli.tsInstallaModuli)
            Else
                If Authomatic Then
                    InstallMode = tsEnumInstallType.tsInstallClient
                    If CrystalDirectoryServer = "" Then
                        Call ActivatePanel(tsEnumPannelli.tsScegliCrystal)
                    Else
                        If System.IO.Directory.Exists(CrystalDirectoryServer) = False Then
                            Call ActivatePanel(tsEnumPannelli.tsScegliCrystal)
                        Else
                            If SourceDirectory = "" Then
                                Call ActivatePanel(tsEnumPannelli.tsScegliServer)
                            Else
                                If System.IO.Directory.Exists(SourceDirectory) = False Then
                                    Call ActivatePanel(tsEnumPannelli.tsScegliServer)
                                Else
                                    Call ActivatePanel(tsEnumPannelli.tsInstallaModuli)
                                    ' When both folders are valid, the Next handler is called
                                    ' directly, so the install proceeds without any user input.
                                    Call Cmd_Avanti_Click(Cmd_Avanti, New System.EventArgs())
                                End If
                            End If
                        End If
                    End If
                Else
                    Call ActivatePanel(tsEnumPannelli.tsBenvenuto)
                End If
            End If
        End If
        Exit Sub
gestione_errori:
        Call ShowError(Err, "Form_Activate")
    End Sub


    ''' <summary>
    ''' Ctrl+Alt+A on the minimum-requirements panel enables Next, which lets the user move on past
    ''' that panel.
    ''' </summary>
    Private Sub FRM_SETUP_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If PannelloCorrente = tsEnumPannelli.tsRequisitiMinimiInstallazione AndAlso eventArgs.Control AndAlso eventArgs.Alt AndAlso eventArgs.KeyCode = System.Windows.Forms.Keys.A Then Cmd_Avanti.Enabled = True
    End Sub

    ''' <summary>
    ''' Load prepares all the shared state that Activated, Main and the panels rely on. Because of
    ''' this, the error handler only reports the error and exits Load.
    ''' </summary>
    Private Sub FRM_SETUP_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error GoTo gestione_errori
        ' Edition comes from the executable name, case-insensitive. For example, "Setup Jalvotro
        ' Sprint.exe" gives Sprint, and any other name gives Enterprise.
        JALVOTRO_SPRINT = System.IO.Path.GetFileName(System.Windows.Forms.Application.ExecutablePath).Trim.ToLower.IndexOf("jalvotro sprint") <> -1
        ' With Option Strict Off, the Object returned by IIf is converted to String implicitly in
        ' the concatenation.
        LabelApplicazione = "Jalvotro " & IIf(JALVOTRO_SPRINT, "Sprint", "Enterprise")
        LabelMsgboxApplicazione = LabelApplicazione & " Setup"

        If JALVOTRO_SPRINT Then
            Banner.Image = My.Resources.Resources.bannergs
            If MSDEisSupported() = False Then
            End If
        Else
            _Pic_LogoGE_0.Visible = True
            _Lbl_Commento_0.ForeColor = System.Drawing.Color.White
            _Lbl_Commento_1.ForeColor = System.Drawing.Color.White
        End If

        _Lbl_Install_5.Visible = False
        SQLIco1.Visible = False
        _Label13_0.Visible = False

        Dim I As Short
        ' The 14 frames _Fme_0 to _Fme_13 are looked up by name among the form's direct controls.
        ' A name that is not found returns Nothing, and the resulting error jumps to
        ' gestione_errori, which ends Load early.
        For I = 0 To 13
            Me.Controls("_Fme_" & CStr(I)).Visible = False
        Next
        If JALVOTRO_SPRINT Then
            TurnColorToWhite()
        End If
        Dim os As New clsOS

        If os.Is64bit Then
            Is64bit = True
        Else
            Is64bit = False
        End If
        os = Nothing

        ' Resetting PrimaVolta here guarantees that the first Activated performs the full panel
        ' selection.
        PrimaVolta = True

        ErroriInstallazione = False

        ' A failure creating the Crystal folder goes to ErroreCrystal, which shows a message and
        ' then lets Load go on with the rest of the setup.
        On Error GoTo ErroreCrystal

        ' The Crystal folder goes under the Windows directory. A failure here is handled by
        ' ErroreCrystal rather than by the general handler.
        CrystalDirectory = WindowsDirectory() & "\Crystal"
        CreatePath(CrystalDirectory)

        On Error GoTo gestione_errori
        OnExecution = False
        SovrascriviTutti = False
        NonSovrascrivereNulla = False

        Engine = New CLS_ENGINE
        Engine.MainForm = Me

        ' Resume Next lets the drive scan skip past drives that raise errors. Only CD-ROM drives
        ' are added, and Unita is left holding the last drive examined.
        On Error Resume Next

        DriveCollection = New Collection
        Dim Drv As System.IO.DriveInfo
        For Each Drv In System.IO.DriveInfo.GetDrives
            Unita = Drv
            If Unita.DriveType = System.IO.DriveType.CDRom Then
                DriveCollection.Add(Unita)
            End If
        Next

        On Error GoTo gestione_errori
        If Authomatic Then
            ' Automatic mode reads the target folder from landatia.ini next to the executable.
            ' Interactive mode reuses InstallLocation from the existing uninstall registry entry.
            DestinationDirectory = ReadIniValue(ApplicationPath & "\landatia.ini", "Directory", "DirectoryDestination", False)
        Else
            ' The destination is taken from InstallLocation under the Uninstall key named after
            ' LabelApplicazione, with "" when that value is absent.
            DestinationDirectory = GetRegValue(RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\SolraDex " & LabelApplicazione, "InstallLocation", "")
        End If
        ' An empty result from either the INI file or the registry falls back to a fixed folder on
        ' C: whose last part is LabelApplicazione.
        If DestinationDirectory = "" Then DestinationDirectory = "C:\SolraDex Software\" & LabelApplicazione

        ' Main is called only after the edition, the engine and DestinationDirectory are set,
        ' because it receives the form with that state in place.
        Main(Me)

        ' Without the VERSIONESETUP file, the install labels and pictures are hidden and LabelReq
        ' says only removal is possible. Otherwise, if MIN_REQ is set, it is appended with its
        ' build, for example "5.1 build 200".
        If VERSIONESETUPEXIST = False Then
            _Lbl_Install_0.Visible = False
            _Lbl_Install_1.Visible = False

            _Lbl_Install_5.Visible = False
            _Lbl_Install_13.Visible = False
            Label9.Visible = False
            Label10.Visible = False
            PictureBox2.Visible = False
            PictureBox1.Visible = False
            LabelReq.Text = "File VERSIONESETUP non trovato, è possibile solamente effettuare la rimozione dell' applicativo"
        Else
            If MIN_REQ <> "" Then LabelReq.Text = LabelReq.Text & MIN_REQ & " build " & BUILD_REQUIRED
        End If
        Exit Sub
gestione_errori:
        Call ShowError(Err, "Form_Load")
        Exit Sub
' Resume Next continues at the statement after the one that failed, so Load carries on from there
' and re-arms gestione_errori, even if CreatePath did not complete.
ErroreCrystal:
        MsgBox("Errore nella creazione della cartella Crystal" & vbCrLf & Err.Description & " in Form_Load", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, LabelApplicazione)
        Err.Clear()
        Resume Next
    End Sub

    Private Sub GetVersione()
        Versione = VERSIONE_SETUP
    End Sub

    ''' <summary>
    ''' Resume Next lets every cleanup step run even if an earlier one fails. ClsCustom is
    ''' terminated, FormScaricato is raised, then the shared references are cleared and the
    ''' in-progress marker file is deleted.
    ''' </summary>
    Private Sub FRM_SETUP_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next

        If Not ClsCustom Is Nothing Then
            ClsCustom.Terminate()
        End If
        RaiseEvent FormScaricato()

        MainForm = Nothing
        Engine = Nothing

        Dim I As Short
        ' Count is read once at loop start and item 1 is removed each pass, so the 1-based
        ' collection shifts down each time. For example, with 3 drives, three removals of item 1
        ' empty it.
        For I = 1 To DriveCollection.Count
            Call DriveCollection.Remove(1)
        Next I
        DriveCollection = Nothing

        If System.IO.File.Exists(DestinationDirectory & "\FRAMEWORK\EXE\setupincorso") Then System.IO.File.Delete(DestinationDirectory & "\FRAMEWORK\EXE\setupincorso")

    End Sub

    ''' <summary>
    ''' EnableButtons and DisableButtons switch all seven command buttons together. DoEvents
    ''' processes pending messages, so the new enabled state is painted before the caller continues.
    ''' </summary>
    Private Sub EnableButtons()

        On Error GoTo gestione_errori
        Cmd_Avanti.Enabled = True
        Cmd_Indietro.Enabled = True
        Cmd_AllineaDB.Enabled = True
        Cmd_DettagliDB.Enabled = True
        Cmd_EseguiScript.Enabled = True
        Cmd_Nascondi.Enabled = True
        Cmd_Ripristino.Enabled = True
        System.Windows.Forms.Application.DoEvents()

        Exit Sub
gestione_errori:
        Call ShowError(Err, "EnableButtons")
    End Sub

    Private Sub DisableButtons()

        On Error GoTo gestione_errori
        Cmd_Indietro.Enabled = False
        Cmd_Avanti.Enabled = False
        Cmd_AllineaDB.Enabled = False
        Cmd_DettagliDB.Enabled = False
        Cmd_EseguiScript.Enabled = False
        Cmd_Nascondi.Enabled = False
        Cmd_Ripristino.Enabled = False
        System.Windows.Forms.Application.DoEvents()
        Exit Sub
gestione_errori:
        Call ShowError(Err, "DisableButtons")
    End Sub

End Class
