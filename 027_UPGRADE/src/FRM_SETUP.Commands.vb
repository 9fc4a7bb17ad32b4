' Runs the upgrade wizard form. The buttons move between panels through ActivatePanel and
' BeforeChangePanel, choosing the next panel from PannelloCorrente and InstallMode, and they share
' fields such as ScriptDirectory, DestinationDirectory and the overwrite flags. Load must run
' before the first Activated: Load sets defaults, the CD-ROM drive list and Engine, and the first
' Activated calls Main and shows the welcome panel. CaricaDatabase fills the database list, and
' the align button sends each checked database to Engine.UpdateDatabaseFix. Finish either writes
' shortcuts and a log, or in uninstall mode removes shortcuts and unregisters the application.
Option Compare Text
Imports Microsoft.Win32
Imports System.IO
Imports System.Data.SqlClient
Partial Friend Class FRM_SETUP
    Inherits System.Windows.Forms.Form

    Public WithEvents ColumnHeader1 As ColumnHeader
    Public WithEvents _Lbl_install_Sistema As Label
    Public WithEvents picSistema As PictureBox

#Region " Aggiornamento DB "

    ''' <summary>
    ''' Lists the server's databases through sp_databases, keeps only those IsTMSdatabase accepts,
    ''' and adds each to LST_DATABASE with its version in the second column. Returns how many were
    ''' listed. If OpenConnection fails, the function exits before any assignment and returns 0. On
    ''' Error Resume Next lets a failing step fall through, so the button and cursor are still
    ''' restored at the end.
    ''' </summary>
    Private Function CaricaDatabase() As Short
        On Error Resume Next

        Dim Cn As SqlConnection
        Dim CarichiDB As SqlCommand
        Dim RstDB As SqlDataReader

        Dim SqlStr As String
        Dim Ritorno As String

        Dim NumDatabase As Short
        Dim LsvDatabase As ListViewItem


        Me.Cursor = System.Windows.Forms.Cursors.AppStarting
        Cmd_AllineaDB.Enabled = False
        NumDatabase = 0
        LST_DATABASE.Items.Clear()
        If OpenConnection(False, "") = False Then
            Cmd_AllineaDB.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Exit Function
        End If

        SqlStr = "EXEC sp_databases"

        CarichiDB = New SqlClient.SqlCommand(SqlStr, Gcon_Connect)
        RstDB = CarichiDB.ExecuteReader

        Do While RstDB.Read
            ' Option Compare Text makes these comparisons case-insensitive, so "MASTER" or "Msdb"
            ' are skipped as well.
            If RstDB("DATABASE_NAME").ToString <> "master" And RstDB("DATABASE_NAME").ToString <> "model" _
            And RstDB("DATABASE_NAME").ToString <> "msdb" And RstDB("DATABASE_NAME").ToString <> "tempdb" Then

                If IsTMSdatabase(RstDB("DATABASE_NAME").ToString) Then

                    NumDatabase = NumDatabase + 1
                    ' A separate connection is opened for each database, because the reader still
                    ' holds Gcon_Connect busy while ReadVersion queries. It is closed as soon as
                    ' the version has been read.
                    Cn = OpenADOConnect("Microsoft SQL Server 2005", SaWorkstation, RstDB("DATABASE_NAME"), SaLogin, SaPassword)
                    Ritorno = ReadVersion(SaWorkstation, RstDB("DATABASE_NAME").ToString, Cn)
                    Cn.Close()

                    ' The version text goes into SubItems(1), which Cmd_AllineaDB_Click reads back
                    ' for each checked row.
                    LsvDatabase = LST_DATABASE.Items.Add(RstDB("DATABASE_NAME").ToString)
                    LsvDatabase.SubItems.Add(Ritorno)
                End If
            End If
        Loop
        CaricaDatabase = NumDatabase

        ' The reader is closed before CloseConnection releases the shared connection it was
        ' reading from.
        RstDB.Close()
        RstDB = Nothing
        CloseConnection()
        ' An empty list leaves nothing selected. Otherwise the first row becomes the starting
        ' selection before focus moves to the list.
        If LST_DATABASE.Items.Count > 0 Then LST_DATABASE.Items.Item(0).Selected = True

        LST_DATABASE.Focus()
        Cmd_AllineaDB.Enabled = True
        Me.Cursor = System.Windows.Forms.Cursors.Default

        CaricaDatabase = NumDatabase

        Err.Clear()
    End Function

#End Region


    ''' <summary>
    ''' Adds one checked item per Modulo to Lvw_Moduli, keyed by Chiave and showing Label, so every
    ''' module starts selected. For example, three modules give UBound 2 and loop over i = 0, 1 and
    ''' 2.
    ''' </summary>
    Private Sub CaricaModuli(ByRef Moduli() As Modulo)


        On Error Resume Next

        Dim i As Short
        Dim UboundModuli As Object
        Dim LvwModuli As ListViewItem


        ' If the array was never filled, UBound raises an error. Resume Next skips the assignment,
        ' so UboundModuli stays Nothing. That is how a missing module list is detected, and
        ' Cmd_Avanti is then disabled so the wizard cannot go on.
        UboundModuli = UBound(Moduli)
        If IsNothing(UboundModuli) Then
            MsgBox("Moduli non caricati, verificare la presenza del file " + My.Application.Info.DirectoryPath + "\Moduli.csv", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
            Cmd_Avanti.Enabled = False
            Exit Sub
        End If
        For i = 0 To CInt(UboundModuli)
            LvwModuli = Lvw_Moduli.Items.Add(Moduli(i).Chiave, Moduli(i).Label, "")
            LvwModuli.Checked = True
        Next

        Err.Clear()
    End Sub

    ''' <summary>
    ''' Applies the update scripts to every checked database. It first requires at least one checked
    ''' row and then resolves the script folder. The overwrite flags are reset for each run.
    ''' </summary>
    Private Sub Cmd_AllineaDB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_AllineaDB.Click

        On Error GoTo L0

        Dim Db_Name As String
        Dim Versione As String


        SovrascriviTutti = False
        NonSovrascrivereNulla = False

        Dim ElementoSelezionato As Boolean = False
        For i As Integer = 0 To LST_DATABASE.Items.Count - 1
            If LST_DATABASE.Items(i).Checked Then
                ElementoSelezionato = True
                Exit For
            End If
        Next

        If Not ElementoSelezionato Then
            MsgBox("Nessun database selezionato", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
            Exit Sub
        End If

        ' The folder is looked for in this order: the current ScriptDirectory, then Script under
        ' ApplicationPath, then Script on each CD-ROM drive.
        If Not Directory.Exists(ScriptDirectory) Then
            If Directory.Exists(ApplicationPath + "\Script") Then
                ScriptDirectory = New DirectoryInfo(ApplicationPath + "\Script").FullName
            Else
                ' The loop does not stop at the first match, so if several CD-ROM drives hold a
                ' Script folder, the last drive in DriveCollection wins.
                For Each CDROM As DriveInfo In DriveCollection
                    If CDROM.DriveType = DriveType.CDRom Then
                        If Directory.Exists(CDROM.Name & "\Script") Then ScriptDirectory = New DirectoryInfo(CDROM.Name & "\Script").FullName
                    End If
                Next

            End If

            ' This stops the run when the chosen folder is missing and none was found.
            If Not Directory.Exists(ScriptDirectory) Then
                MsgBox("Cartella Script su CD-ROM non trovata o non raggiungibile. Specificare il percorso delle cartella 'Script' nel pannello precedente.", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
                Exit Sub
            End If
        End If

        Me.Cursor = System.Windows.Forms.Cursors.AppStarting
        DisableButtons()
        ' DoEvents lets the disabled buttons and the wait cursor repaint before the long update
        ' starts.
        System.Windows.Forms.Application.DoEvents()


        ' The script set is read once and reused for every selected database.
        RstScript = Engine.GetRstScript

        Txt_ErrScript.Text = ""

        For i As Short = 0 To LST_DATABASE.Items.Count - 1

            If LST_DATABASE.Items(i).Checked Then

                Db_Name = LST_DATABASE.Items(i).Text
                Versione = LST_DATABASE.Items(i).SubItems(1).Text

                Me.SetLbl_Commento("Attendere prego, è in corso l'aggiornamento del database..." & Db_Name)
                ' Header lines in Txt_ErrScript separate the output of one database from the next.
                Txt_ErrScript.Text = Txt_ErrScript.Text & "*********************************************" & Db_Name & vbCrLf
                Txt_ErrScript.Text = Txt_ErrScript.Text & "* Database: " & Db_Name & vbCrLf
                Txt_ErrScript.Text = Txt_ErrScript.Text & "*********************************************" & vbCrLf & vbCrLf
                System.Windows.Forms.Application.DoEvents()
                ' Each database uses the same server and credentials that CaricaDatabase used to
                ' list it.
                Engine.UpdateDatabaseFix(SaWorkstation, Db_Name, SaLogin, SaPassword, RstScript)

            End If

        Next

        ' After the run, the list and align button are hidden and the log box takes their place.
        AlmenoUnDBAggiornato = True
        Txt_ErrScript.Visible = True
        Cmd_AllineaDB.Visible = False
        LST_DATABASE.Visible = False


        Me.SetLbl_Commento("Allineare i database che necessitano di aggiornamento.")
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Bar_Progress.Value = 0
        Bar_Progress.Visible = False
        EnableButtons()
        Exit Sub

' The error path restores the same cursor, progress bar and buttons as the normal path, but leaves
' the list visible.
L0:
        ShowError(Err(), "Cmd_AllineaDB_Click")
        Me.SetLbl_Commento("Allineare i database che necessitano di aggiornamento.")
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Bar_Progress.Value = 0
        Bar_Progress.Visible = False
        EnableButtons()

    End Sub

    ''' <summary>
    ''' Index 0 selects a server install and 1 a client install. Both continue to the local-folder
    ''' panel, and any other index changes nothing.
    ''' </summary>
    Private Sub Cmd_Install_Click(ByRef Index As Short)

        Select Case Index
            Case 0
                InstallMode = tsEnumInstallType.tsInstallServer
                ActivatePanel(tsEnumPannelli.tsScegliLocale)

            Case 1
                InstallMode = tsEnumInstallType.tsInstallClient
                ActivatePanel(tsEnumPannelli.tsScegliLocale)

        End Select

    End Sub

    Private Sub Cmd_SfogliaClient_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_SfogliaClient.Click

        Dim Dir As String


        On Error GoTo L0

        Dir = BrowseFolder(Me.Handle.ToInt32, "Selezionare la directory")
        ' A Nothing result leaves the previous destination and its text box unchanged.
        If Not IsNothing(Dir) Then
            DestinationDirectory = Dir
            Txt_DirLocale.Text = Dir
        End If

        Exit Sub

L0:
        ShowError(Err(), "Cmd_SfogliaClient_Click")

    End Sub

    Private Sub Cmd_SfogliaScript_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_SfogliaScript.Click

        Dim Dir As String


        On Error GoTo L0

        Dir = BrowseFolder(Me.Handle.ToInt32, "Selezionare la directory")
        If Not IsNothing(Dir) Then
            ' ScriptDirectory set here is the first place Cmd_AllineaDB_Click looks for scripts.
            ScriptDirectory = Dir
            Txt_DirScript.Text = Dir
        End If

        Exit Sub

L0:
        ShowError(Err(), "Cmd_SfogliaScript_Click")

    End Sub

    Sub Cmd_Avanti_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Avanti.Click

        On Error GoTo L0

        ' Validation of the current panel and the choice of the next one are left entirely to
        ' BeforeChangePanel.
        BeforeChangePanel(PannelloCorrente)
        Exit Sub
L0:
        ShowError(Err(), "Cmd_Avanti_Click")

    End Sub

    ''' <summary>
    ''' On the final panel, deletes ScriptLog.ini from TEMP and then either uninstalls or finishes
    ''' the install. Before the final panel it closes the form, asking first unless the mode is
    ''' database-only.
    ''' </summary>
    Private Sub Cmd_Fine_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Fine.Click

        Dim x As String
        Dim strSpecialFolderPath As String
        Dim LogWriter As StreamWriter


        On Error GoTo L0


        If PannelloCorrente = tsEnumPannelli.tsFine Then

            If File.Exists(Environ("TEMP") & "\ScriptLog.ini") Then File.Delete(Environ("TEMP") & "\ScriptLog.ini")
            If InstallMode = tsEnumInstallType.tsInstallUninstall Then

                ' The Start-menu and desktop shortcuts are looked up under the common (all-users)
                ' special folders, named after LabelApplicazione.
                strSpecialFolderPath = GetSpecialFolder(SHFolder.fldrCommonStartMenu)

                If File.Exists(strSpecialFolderPath & "\" & LabelApplicazione & ".lnk") Then
                    File.Delete(strSpecialFolderPath & "\" & LabelApplicazione & ".lnk")
                End If
                x = GetSpecialFolder(SHFolder.fldrCommonDeskTopDir)
                If File.Exists(x & "\" & LabelApplicazione & ".lnk") Then
                    File.Delete(x & "\" & LabelApplicazione & ".lnk")
                End If

                ' Resume Next covers only the second desktop shortcut, so a failure there cannot
                ' stop UnregisterApplication from running.
                On Error Resume Next

                If File.Exists(x & "\" & "Solradex Management Console.lnk") Then
                    File.Delete(x & "\" & "Solradex Management Console.lnk")
                End If
                Err.Clear()

                On Error GoTo L0

                UnregisterApplication()

                ' End follows Close and stops the whole process.
                Me.Close()
                End

            Else
                ' Crea Shortcut
                If Chk_Shortcut.CheckState = CheckState.Checked Then

                    ' Two links to Startup.exe are made, differing only in the target-folder
                    ' argument, and only when the shortcut box is checked.
                    CreateShellLink(DestinationDirectory & "\Framework\exe\Startup.exe", "..\..\Desktop", "", LabelApplicazione, False, "$(Programs)", True)
                    CreateShellLink(DestinationDirectory & "\Framework\exe\Startup.exe", "..", "", LabelApplicazione, False, "$(Programs)", True)

                    If InstallMode = tsEnumInstallType.tsInstallServer Then

                        ' The console shortcut is added only for a server install, and only when
                        ' TestConnessione succeeds.
                        If TestConnessione(False) = True Then
                            CreateShellLink(DestinationDirectory & "\Framework\exe\Solradex Management Console.exe", "..\..\Desktop", "", "Solradex Management Console", False, "$(Programs)", True)

                        End If

                    End If

                End If

                ' The log name carries day, month and four-digit year with no separators. Passing
                ' False overwrites rather than appends, so a second run on the same day replaces
                ' the earlier log.
                LogWriter = New StreamWriter(DestinationDirectory & "\Framework\exe\LogUpgrade" & Today.ToString("ddMMyyyy") & ".txt", False)
                LogWriter.Write(Txt_ErroriInst.Text)
                LogWriter.Close()
                LogWriter = Nothing

                Me.Close()

            End If

        Else

            If InstallMode <> tsEnumInstallType.tsInstallDatabase Then

                If MsgBox("Uscendo dal programma l'installazione non sarà completata. Uscire?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton1, LabelMsgboxApplicazione) = MsgBoxResult.Yes Then
                    Me.Close()
                End If
            Else
                Me.Close()
            End If
        End If

        Exit Sub
' Any error while finishing is shown and the form still closes.
L0:
        ShowError(Err(), "Cmd_Fine_Click")
        Me.Close()

    End Sub

    ''' <summary>
    ''' Steps back to the panel before the current one, choosing it by InstallMode where the path
    ''' differs. The welcome and final panels have no step back.
    ''' </summary>
    Private Sub Cmd_Indietro_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Indietro.Click

        On Error GoTo L0


        Select Case PannelloCorrente

            Case tsEnumPannelli.tsBenvenuto

            Case tsEnumPannelli.tsConnessione
                ActivatePanel(tsEnumPannelli.tsBenvenuto)

            Case tsEnumPannelli.tsScegliScript
                ActivatePanel(tsEnumPannelli.tsConnessione)

            Case tsEnumPannelli.tsScegliLocale
                Select Case InstallMode
                    Case tsEnumInstallType.tsInstallClient
                        ActivatePanel(tsEnumPannelli.tsBenvenuto)

                    Case tsEnumInstallType.tsInstallServer
                        ActivatePanel(tsEnumPannelli.tsRequisitiMinimiInstallazione)

                    Case tsEnumInstallType.tsInstallDatabase
                        ActivatePanel(tsEnumPannelli.tsScegliLocale)

                    Case tsEnumInstallType.tsInstallUninstall
                        ActivatePanel(tsEnumPannelli.tsBenvenuto)

                End Select

            Case tsEnumPannelli.tsRequisitiMinimiInstallazione
                If InstallMode = tsEnumInstallType.tsInstallDatabase Then
                    ActivatePanel(tsEnumPannelli.tsScegliScript)
                    Exit Sub

                ElseIf InstallMode = tsEnumInstallType.tsInstallServer Then
                    ActivatePanel(tsEnumPannelli.tsConnessione)
                    Exit Sub

                Else
                    ActivatePanel(tsEnumPannelli.tsScegliLocale)

                End If

            Case tsEnumPannelli.tsInstallaDatabase
                ' Cmd_Avanti is re-enabled before leaving, since it may have been disabled on this
                ' panel.
                Cmd_Avanti.Enabled = True
                If InstallMode = tsEnumInstallType.tsInstallServer Then
                    ' For a server install, a missing script folder sends the user to the
                    ' local-folder panel, where it can be chosen. Otherwise the user returns to
                    ' the connection panel.
                    If Not Directory.Exists(ScriptDirectory) Then
                        ActivatePanel(tsEnumPannelli.tsScegliLocale)
                    Else
                        ActivatePanel(tsEnumPannelli.tsConnessione)

                    End If
                End If
                If InstallMode = tsEnumInstallType.tsInstallClient Then
                    ActivatePanel(tsEnumPannelli.tsScegliLocale)

                End If



            Case tsEnumPannelli.tsAssociaDB
                IsValidReq = False
                ActivatePanel(tsEnumPannelli.tsScegliLocale)

            Case tsEnumPannelli.tsInstallaModuli
                ActivatePanel(tsEnumPannelli.tsInstallaModuli)

            Case tsEnumPannelli.tsFine

        End Select
        Exit Sub

L0:
        ShowError(Err(), "Cmd_Indietro_Click")
    End Sub

#Region " Gestione del Form "

    ''' <summary>
    ''' Does its work only on the first activation: PrimaVolta, set True in Load, is cleared here,
    ''' and later activations return at once. It sets the list images, runs Main, titles the window
    ''' and shows the welcome panel.
    ''' </summary>
    Private Sub FRM_SETUP_Activated(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated

        On Error GoTo L0

        If PrimaVolta Then
            PrimaVolta = False
        Else
            Exit Sub
        End If

        picList.Image = ImageList1.Images.Item(3)
        picListPath.Image = ImageList1.Images.Item(3)
        picLstComp.Image = ImageList1.Images.Item(3)
        picListUser.Image = ImageList1.Images.Item(3)

        picListSistema.Image = ImageList1.Images.Item(3)

        Main()

        Me.Text = LabelApplicazione & " Upgrade "
        '----- attivo il primo pannello
        ActivatePanel(tsEnumPannelli.tsBenvenuto)

        Exit Sub

L0:
        ShowError(Err(), "Form_Activate")
    End Sub

    Private Sub FRM_SETUP_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' dichiaro le variabili globali del progetto

        Dim i As Short


        On Error GoTo L0
        ' The lowercased file name is searched for lowercase text, so the check matches whatever
        ' case the executable name uses.
        JALVOTRO_SPRINT = Path.GetFileName(System.Windows.Forms.Application.ExecutablePath).Trim.ToLower.IndexOf("jalvotro sprint") <> -1

        ' ------ setta i form ed i controlli ------

        ApplicationPath = My.Application.Info.DirectoryPath
        ' The trailing backslash is removed so that later joins such as ApplicationPath +
        ' "\Script" do not produce a double separator.
        If MDL_SETUP.Right(ApplicationPath, 1) = "\" Then
            ApplicationPath = MDL_SETUP.Left(ApplicationPath, Len(ApplicationPath) - 1)
        End If


        If JALVOTRO_SPRINT Then
            LabelApplicazione = "Jalvotro Sprint"
            LabelMsgboxApplicazione = "Jalvotro Sprint Setup"
            RelPathBackupFile = "\Backup\GAMMASPRINT"
            BackupFileVuoto = "GAMMASPRINT"
            Banner.Image = My.Resources.bannergs
        End If

        ' Hides the eight frames _Fme_0 to _Fme_7, leaving ActivatePanel to show the one that
        ' belongs to the current panel.
        For i = 0 To 7
            Controls.Item("_Fme_" & CStr(i)).Visible = False
        Next

        PrimaVolta = True
        ErroriInstallazione = False
        CrystalDirectory = WindowsDirectory() & "\Crystal"
        CreatePath(CrystalDirectory)

        OnExecution = False
        SovrascriviTutti = False
        NonSovrascrivereNulla = False

        Engine = New CLS_ENGINE
        ' Engine gets a reference back to this form as MainForm.
        Engine.MainForm = Me


        'carica le collection dei drives
        DriveCollection = New Collection
        ' Only CD-ROM drives are kept. These are the drives Cmd_AllineaDB_Click searches when no
        ' script folder is found locally.
        For Each drv As DriveInfo In DriveInfo.GetDrives
            If drv.DriveType = DriveType.CDRom Then
                DriveCollection.Add(drv)
            End If
        Next

        ' This must come after LabelApplicazione is chosen, because the uninstall key name
        ' includes it. An empty or missing InstallLocation falls back to a fixed path on drive C.
        DestinationDirectory = GetRegValue(RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\SolraDex " & LabelApplicazione, "InstallLocation", "")
        If DestinationDirectory = "" Then
            DestinationDirectory = "C:\SolraDex Software\" & LabelApplicazione
        End If


        Exit Sub

L0:
        ShowError(Err(), "Form_Load")

    End Sub

    ''' <summary>
    ''' Raises FormScaricato first, then releases Engine and the drive list. Resume Next keeps one
    ''' failed release from blocking the rest.
    ''' </summary>
    Private Sub FRM_SETUP_FormClosed(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next

        Dim ii As Short

        RaiseEvent FormScaricato()

        MainForm = Nothing
        Engine = Nothing

        ' Collection indexes start at 1, and removing item 1 Count times empties it. For example,
        ' two drives give two passes, each removing the current first item.
        For ii = 1 To DriveCollection.Count
            DriveCollection.Remove(1)
        Next

        DriveCollection = Nothing

    End Sub

    ''' <summary>
    ''' Re-enables the back, next and align buttons together, mirroring DisableButtons. DoEvents
    ''' makes the change visible at once.
    ''' </summary>
    Private Sub EnableButtons()

        On Error GoTo L0

        Cmd_Avanti.Enabled = True
        Cmd_Indietro.Enabled = True
        Cmd_AllineaDB.Enabled = True

        System.Windows.Forms.Application.DoEvents()
        Exit Sub

L0:
        ShowError(Err(), "EnableButtons")

    End Sub

    ''' <summary>
    ''' Disables all three buttons so no navigation or second update can start during long work,
    ''' then repaints with DoEvents.
    ''' </summary>
    Private Sub DisableButtons()
        On Error GoTo L0

        Cmd_Indietro.Enabled = False
        Cmd_Avanti.Enabled = False
        Cmd_AllineaDB.Enabled = False

        System.Windows.Forms.Application.DoEvents()
        Exit Sub

L0:
        ShowError(Err(), "DisableButtons")

    End Sub

#End Region

End Class
