' Sets up the setup wizard form for one step at a time: ActivatePanel hides all fourteen frames
' named "_Fme_0" to "_Fme_13", shows the one for the requested step and records it in
' PannelloCorrente. It then relabels the shared Back, Next and Exit buttons and fills the step's
' fields from state the form shares with its other methods, such as DestinationDirectory,
' SourceDirectory, CrystalDirectoryServer, strCurrentInstLocation and InstallMode. Several steps
' run a TextChanged handler or a check method themselves after filling a field, so their dependent
' labels are refreshed. Option Compare Text makes every "=" and Select Case string test here
' case-insensitive, including the "(x86)" suffix check and the date-format match. Any runtime
' error outside the one Resume Next block jumps to LOCAL_ERROR, which clears it and returns
' without a message.
Option Compare Text

Imports System.IO
Imports Microsoft.Win32


Partial Friend Class FRM_SETUP
	Inherits System.Windows.Forms.Form
#Region " METODI "
	Public Sub ActivatePanel(ByVal Panel As FRM_SETUP.tsEnumPannelli)
		''''Activates pannel identified by Panel param.

        On Error GoTo LOCAL_ERROR

        ' Int16 easily covers the frame indexes 0 to 13 used below.
        Dim ControlIndex As Int16

        ' Every frame is hidden first, so exactly one is visible once the Select runs, except in
        ' the tsScript case, which shows none. A missing "_Fme_n" name makes Controls return
        ' Nothing, and the error handler then ends the method before any panel is shown.
        For ControlIndex = 0 To 13
            Me.Controls("_Fme_" & ControlIndex).Visible = False
        Next

        ' Every step after the welcome shows one of the two comment pictures, chosen by
        ' JALVOTRO_SPRINT. The other picture is not hidden here.
        If Panel <> tsEnumPannelli.tsBenvenuto Then
            If JALVOTRO_SPRINT Then
                Me.Pic_CommentoGS.Visible = True
            Else
                Me.Pic_CommentoGE.Visible = True
            End If
        Else
            Me.Pic_CommentoGE.Visible = False
            Me.Pic_CommentoGS.Visible = False
        End If

        Dim Drive As System.IO.DriveInfo
        Dim intbarra As Int16
        Dim strdirectory As String

        ' The OS object is created for every panel, but only the prerequisites case reads it.
        Dim OS As New clsOS

        Select Case Panel

            Case tsEnumPannelli.tsBenvenuto

                Me.Controls("_Fme_" & 0).Visible = True
                PannelloCorrente = tsEnumPannelli.tsBenvenuto

                ' On the welcome panel both Back and Next are hidden, so Cmd_Fine, labelled
                ' "Esci", is the only button left.
                Me.Cmd_Indietro.Visible = False

                Me.Cmd_Avanti.Visible = False
                Me.Cmd_Indietro.Visible = False

                Me.Cmd_Fine.Text = "Esci"

                If JALVOTRO_SPRINT Then

                Else

                End If

                ' In upgrade mode the label shows the setup version and build with the minimum
                ' required ones. Otherwise it is hidden. If VERSIONESETUPEXIST is False, the label
                ' is left as it was.
                If VERSIONESETUPEXIST Then
                    If UPGRADE Then
                        Me.LabelReq.Text = "Versione setup: " & VERSIONE_SETUP & " build " & BUILD_SETUP
                        Me.LabelReq.Text = Me.LabelReq.Text & Environment.NewLine & "Versione minima richiesta " & MIN_REQ & " build " & BUILD_REQUIRED
                    Else
                        Me.LabelReq.Visible = False
                    End If
                End If

            Case tsEnumPannelli.tsScegliLocale

                ' IsValidReq is reset each time this panel is shown, so an earlier result does not
                ' carry over.
                IsValidReq = False
                Me.lbl_directory.Text = "Indicare il percorso della directory """ & LabelApplicazione & """ sulla macchina locale. In questa directory saranno allocate le librerie di " & LabelApplicazione & "."

                Me.Controls("_Fme_" & 1).Visible = True
                PannelloCorrente = tsEnumPannelli.tsScegliLocale

                Me.Cmd_Indietro.Visible = True
                Me.Cmd_Avanti.Visible = True
                Me.Cmd_Avanti.Text = "Avanti >"
                Me.AcceptButton = Me.Cmd_Avanti

                Me.Cmd_Fine.Text = "Esci"

                Me.Lbl_InCorso.Visible = False
                Me.LBL_ModuloCorrente.Visible = False

                Me.Txt_DirLocale.Text = DestinationDirectory

                ' In uninstall mode the space labels are hidden, because only the installation
                ' root is asked for, not a target that needs free space.
                If InstallMode = tsEnumInstallType.tsInstallUninstall Then
                    Me.Lbl_SpazioDisponibile.Visible = False
                    Me.Lbl_SpazioDisponibileW.Visible = False
                    Me.Lbl_SpazioRichiesto.Visible = False
                    Me.Lbl_SpazioRichiestoW.Visible = False
                    Me.lbl_directory.Text = "Indicare il percorso principale dell'installazione."
                Else
                    Me.Lbl_SpazioDisponibile.Visible = True
                    Me.Lbl_SpazioDisponibileW.Visible = True
                    Me.Lbl_SpazioRichiesto.Visible = True
                    Me.Lbl_SpazioRichiestoW.Visible = True
                    Me.lbl_directory.Text = "Indicare il percorso della cartella '" & LabelApplicazione & "' sulla macchina locale. In questa directory saranno allocate le librerie di " & LabelApplicazione & "."
                End If

                If JALVOTRO_SPRINT Then

                Else
                    Me._Pic_LogoGE_0.Visible = False
                End If

                Me.Cmd_Avanti.Focus()

                ' Setting Text to the value it already has raises no TextChanged event, so the
                ' handler is called directly to refresh the labels that depend on the folder.
                Call Txt_DirLocale_TextChanged(Me.Txt_DirLocale, New EventArgs)

            Case tsEnumPannelli.tsInstallaMSDE

                ' Each SQL version shows its own prerequisites text. Any value not listed leaves
                ' the comment unchanged.
                Select Case SelectedSqlVersion
                    Case sqlVersion.sql2005
                        SetLbl_Commento("Indicare il percorso della directory di installazione di Microsoft SQL 2005")
                    Case sqlVersion.sql2008, sqlVersion.sql2008R2, sqlVersion.sql2012
                        SetLbl_Commento("Per proseguire con l'installazione sono necessari i seguenti requisiti: " & Environment.NewLine & ".Net Framework 3.5" & Environment.NewLine & "Powershell" & Environment.NewLine & "Win Installer 4.5")
                    Case sqlVersion.sql2014
                        SetLbl_Commento("Per proseguire con l'installazione sono necessari i seguenti requisiti: " & Environment.NewLine & ".Net Framework .NET 4.0 " & Environment.NewLine & "Powershell 2.0 " & Environment.NewLine & "Win Installer 4.5")
                End Select

                Me.Controls("_Fme_" & 9).Visible = True
                PannelloCorrente = tsEnumPannelli.tsInstallaMSDE

                Me.Cmd_Indietro.Visible = True
                Me.Cmd_Avanti.Visible = True
                Me.Cmd_Avanti.Text = "Installa"
                Me.AcceptButton = Me.Cmd_Avanti

                Me.Cmd_Fine.Text = "Esci"

                Dim versione As String
                ' versione stays "" for an unlisted SQL version, so the frame captions then read
                ' "Sql Server  Express".
                versione = ""
                Select Case SelectedSqlVersion
                    Case sqlVersion.sql2005
                        versione = "2005"
                    Case sqlVersion.sql2008
                        versione = "2008"
                    Case sqlVersion.sql2008R2
                        versione = "2008R2"
                    Case sqlVersion.sql2012
                        versione = "2012"
                    Case sqlVersion.sql2014
                        versione = "2014"
                End Select

                Me.Frame4.Text = "Directory e nome istanza di Sql Server " & versione & " Express"
                Me.Frame5.Text = "Parametri di connessione a Sql Server " & versione & " Express"
                Me.lbl_prodottoSql.Text = "Microsoft SQL Server " & versione & " Express"

                TXT_INSTANCENAME.Visible = True
                Label18.Visible = True
                Me.TXT_INSTANCENAME.Focus()

                ' The default folder is built from ProgramFilesDir. For "C:\Program Files (x86)"
                ' the suffix matches, the last six characters (the space and "(x86)") are cut, and
                ' the result is "C:\Program Files\Microsoft SQL Server\". If the value is missing,
                ' the "" default gives just "\Microsoft SQL Server\".
                MSDEdirectory = GetRegValue(RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion", "ProgramFilesDir", "")
                If MDL_SETUP.Right(MSDEdirectory, 5) = "(x86)" Then MSDEdirectory = MDL_SETUP.Left(MSDEdirectory, Len(MSDEdirectory) - 6)
                MSDEdirectory = MSDEdirectory & "\Microsoft SQL Server\"
                Me.Txt_DirMSDE.Text = MSDEdirectory

                ' The handler is run by hand for the same reason as on the local-folder panel: the
                ' text may not have changed.
                Call Txt_DirMSDE_TextChanged(Me.Txt_DirMSDE, New EventArgs)
                Me.Cmd_Avanti.Focus()

            Case tsEnumPannelli.tsRestoreVuoto

                ' AcceptButton is not set on this panel, so Enter keeps whatever button the
                ' previous panel set.
                Me.lbl_restorevuoto.Text = "Specificare il database da installare quindi premere 'Ripristina'."
                Me.Controls("_Fme_" & 10).Visible = True
                PannelloCorrente = tsEnumPannelli.tsRestoreVuoto
                If JALVOTRO_SPRINT Then
                    ' CMD_ADVRESTORE is only ever hidden in this method, never shown again.
                    Me.CMD_ADVRESTORE.Visible = False
                End If

                Me.Cmd_Indietro.Visible = True
                Me.Cmd_Avanti.Visible = True
                Me.Cmd_Avanti.Text = "Ripristina"
                If InstallMode = tsEnumInstallType.tsInstallDatabase Then
                    Me.Cmd_Fine.Text = "Fine"
                Else
                    Me.Cmd_Fine.Text = "Esci"
                End If
                Me._OPT_INDDATABASE_0.Checked = True

                SQLServerDataPath = GetDefaultDataPath()
                ' Errors while reading the drive are ignored, so a bad data path leaves the space
                ' labels at their earlier values and the panel still opens.
                On Error Resume Next
                Drive = My.Computer.FileSystem.GetDriveInfo(Path.GetPathRoot(Trim(SQLServerDataPath)))
                ' AvailableFreeSpace is in bytes and is divided by 1024 to give KB. For example,
                ' 10,737,418,240 bytes becomes 10,485,760 KB, while RequiredSpace is a fixed
                ' 563,200 KB. The "###,###,##0" format uses the current culture's group separator
                ' and shows 0 rather than an empty string.
                AvailableSpace = Drive.AvailableFreeSpace
                RequiredSpace = 563200
                AvailableSpace = AvailableSpace / 1024
                Me.Lbl_SpazioDispBackup.Text = AvailableSpace.ToString("###,###,##0") & " KB"
                Me.Lbl_SpazioRichBackup.Text = RequiredSpace.ToString("###,###,##0") & " KB"
                Drive = Nothing
                ' The normal error handler is restored, and DoEvents lets the labels repaint
                ' before the method returns.
                On Error GoTo LOCAL_ERROR : Application.DoEvents()

            Case tsEnumPannelli.tsScegliCrystal

                Me.lbl_scegliscrystal.Text = "Indicare il percorso della directory Crystal dalla quale saranno lette le CRUFL. Il percorso si trova su CD-ROM o sulla macchina Server. "
                Me.Controls("_Fme_" & 2).Visible = True
                PannelloCorrente = tsEnumPannelli.tsScegliCrystal

                Me.Cmd_Indietro.Visible = True
                Me.Cmd_Avanti.Visible = True
                Me.Cmd_Avanti.Text = "Avanti >"
                Me.AcceptButton = Me.Cmd_Avanti

                Me.Cmd_Fine.Text = "Esci"
                ' Appending "" makes Nothing compare as an empty string. The Crystal folder is
                ' looked for in this order: Landatia.ini, strCurrentInstLocation, ApplicationPath,
                ' then the drive of the configured value.
                If CrystalDirectoryServer & "" = "" Then
                    CrystalDirectoryServer = ReadIniValue(DestinationDirectory & "\FRAMEWORK\EXE\Landatia.ini", "Directory", "DirectoryCrystal", False)
                End If
                If Not Directory.Exists(CrystalDirectoryServer) Then
                    If Directory.Exists(strCurrentInstLocation & "\Windows\Crystal") Then
                        CrystalDirectoryServer = strCurrentInstLocation & "\Windows\Crystal"
                    Else
                        If Directory.Exists(ApplicationPath & "\Windows\Crystal") Then
                            CrystalDirectoryServer = ApplicationPath & "\Windows\Crystal"
                        Else

                            ' This re-roots the path to the part before its first backslash from
                            ' position 3 on. For "D:\Jalvotro\Crystal", InStr gives 3 and intbarra 2,
                            ' so the proposal becomes "D:\Windows\Crystal". strCurrentInstLocation
                            ' is overwritten with "D:" as well, and the server and module panels
                            ' later build their paths from it.
                            intbarra = InStr(3, CrystalDirectoryServer, "\", CompareMethod.Text) - 1
                            ' If there is no backslash from position 3 on, InStr returns 0 and
                            ' intbarra becomes -1. The configured value is then kept unchanged.
                            If intbarra > 0 Then
                                strCurrentInstLocation = MDL_SETUP.Left(CrystalDirectoryServer, intbarra)
                                strdirectory = MDL_SETUP.Left(CrystalDirectoryServer, intbarra) & "\Windows\Crystal"
                                CrystalDirectoryServer = strdirectory
                                If Not Directory.Exists(strdirectory) Then
                                    ' The proposed path is written to the text box and the UI is
                                    ' pumped before the modal message, so the path the message
                                    ' refers to is already visible.
                                    Me.Txt_DirCrystal.Text = CrystalDirectoryServer
                                    System.Windows.Forms.Application.DoEvents()
                                    MsgBox("La cartella proposta non esiste o non è raggiungibile.", MsgBoxStyle.Information, LabelMsgboxApplicazione)
                                End If
                                strdirectory = ""
                            End If
                        End If
                    End If
                End If
                Me.Txt_DirCrystal.Text = CrystalDirectoryServer
                Me.Cmd_Avanti.Focus()

            Case tsEnumPannelli.tsScegliServer

                Me.lbl_scegliserver.Text = "Indicare il percorso della directory principale """ & LabelApplicazione & """ dalla quale saranno lette le librerie da installare. Il percorso si trova su CD-ROM o sulla macchina Server."
                Me.Controls("_Fme_" & 3).Visible = True
                PannelloCorrente = tsEnumPannelli.tsScegliServer

                Me.Cmd_Indietro.Visible = True
                Me.Cmd_Avanti.Visible = True
                Me.Cmd_Avanti.Text = "Avanti >"
                Me.AcceptButton = Me.Cmd_Avanti

                Me.Cmd_Fine.Text = "Esci"

                If SourceDirectory & "" = "" Then
                    SourceDirectory = ReadIniValue(DestinationDirectory & "\FRAMEWORK\EXE\Landatia.ini", "Directory", "DirectorySource", False)
                    If SourceDirectory & "" = "" Then
                        ' Both checks run, so when both folders exist the ApplicationPath one
                        ' wins, because it is assigned last.
                        If Directory.Exists(strCurrentInstLocation & "\SolraDex Software\" & LabelApplicazione) Then
                            SourceDirectory = strCurrentInstLocation & "\SolraDex Software\" & LabelApplicazione
                        End If
                        If Directory.Exists(ApplicationPath & "\SolraDex Software\" & LabelApplicazione) Then
                            SourceDirectory = ApplicationPath & "\SolraDex Software\" & LabelApplicazione
                        End If
                    End If
                Else
                    ' A source folder that is already set is moved to "<drive>\SolraDex
                    ' Software\<LabelApplicazione>", but only if that folder exists. Otherwise it
                    ' is kept as is.
                    intbarra = InStr(3, SourceDirectory, "\", CompareMethod.Text) - 1
                    strdirectory = MDL_SETUP.Left(SourceDirectory, intbarra) & "\SolraDex Software\" & LabelApplicazione
                    If Directory.Exists(strdirectory) Then SourceDirectory = strdirectory
                    strdirectory = ""
                End If
                ' IsInstallazioneDaRete is set each time this panel is shown, whatever folder is
                ' finally proposed.
                IsInstallazioneDaRete = True
                Me.Txt_DirServer.Text = SourceDirectory
                Me.Cmd_Avanti.Focus()

            Case tsEnumPannelli.tsScegliScript

                Me.lbl_scegliscript.Text = "Specificare la directory che contiene gli script SQL di aggiornamento."
                Me.Controls("_Fme_" & 4).Visible = True
                PannelloCorrente = tsEnumPannelli.tsScegliScript

                'MODIFICA PER CORREGGERE BUG 12659 E 12698
                Me.Tab_Script.SelectedIndex = 0

                Me.Txt_ErrScript.Text = ""

                Me.Cmd_Indietro.Visible = True
                Me.Cmd_Avanti.Visible = True
                Me.Cmd_Avanti.Text = "Avanti >"
                Me.AcceptButton = Me.Cmd_Avanti

                Me.Cmd_Fine.Text = "Esci"

                If ScriptDirectory & "" = "" Then
                    ' GetSetting reads the VB per-user settings area of the registry under
                    ' LabelApplicazione, not the ini file used by the other panels.
                    ScriptDirectory = GetSetting(LabelApplicazione, "Directory", "DirectoryScript", "")
                    If ScriptDirectory & "" = "" Then
                        ' As on the server panel, ApplicationPath overrides strCurrentInstLocation
                        ' when both "\Script" folders exist.
                        If Directory.Exists(strCurrentInstLocation & "\Script") Then
                            ScriptDirectory = strCurrentInstLocation & "\Script"
                        End If
                        If Directory.Exists(ApplicationPath & "\Script") Then
                            ScriptDirectory = ApplicationPath & "\Script"
                        End If
                    End If
                End If
                Me.Txt_DirScript.Text = ScriptDirectory
                Me.Cmd_Avanti.Focus()

            Case tsEnumPannelli.tsConnessione

                Me.lbl_connessione.Text = "Inserire i parametri per la connessione con SQL Server. Nel caso in cui si disponga di un altro motore RDBMS premere ""Avanti"" e procedere manualmente all'allineamento del database."
                Me.Controls("_Fme_" & 5).Visible = True
                PannelloCorrente = tsEnumPannelli.tsConnessione
                Me.Cmd_Indietro.Visible = True

                Me.Cmd_Avanti.Visible = True
                Me.Cmd_Avanti.Text = "Avanti >"

                Me.Cmd_Fine.Text = "Esci"

                ' The login box is set to "sa" on every visit, replacing anything typed earlier.
                Me.Txt_SaLogin.Text = "sa"

                ' For server or database installs the server name defaults to this computer only
                ' if the box is blank, and the database fields are hidden. Other modes show them.
                If InstallMode = tsEnumInstallType.tsInstallServer Or InstallMode = tsEnumInstallType.tsInstallDatabase Then
                    If Trim(Me.Txt_SaWorkstation.Text) = "" Then Me.Txt_SaWorkstation.Text = ComputerName()
                    Me.Txt_Database.Visible = False : Me.Lbl_Database.Visible = False
                Else
                    Me.Txt_Database.Visible = True : Me.Lbl_Database.Visible = True
                End If

                ' In client mode the server and database names are reloaded from Landatia.ini on
                ' every visit, replacing any edits.
                If InstallMode = tsEnumInstallType.tsInstallClient Then
                    Me.Txt_Database.Text = ReadIniValue(DestinationDirectory & "\Framework\Exe\Landatia.ini", "Datasource", "DATABASE_name", False)
                    Me.Txt_SaWorkstation.Text = ReadIniValue(DestinationDirectory & "\Framework\Exe\Landatia.ini", "Datasource", "SERVER_name", False)
                End If

                ' AcceptButton is set at the end of this case rather than next to the button setup
                ' as on the other panels.
                If JALVOTRO_SPRINT Then

                Else

                End If

                Me.AcceptButton = Me.Cmd_Avanti
                Me.Cmd_Avanti.Focus()

            Case tsEnumPannelli.tsRestore

                Me.lbl_restore.Text = "Specificare tutti i parametri necessari al ripristino e quindi premere 'Ripristina'."
                Me.Controls("_Fme_" & 6).Visible = True
                PannelloCorrente = tsEnumPannelli.tsRestore
                Me.Cmd_Indietro.Visible = True
                Me.Cmd_Avanti.Visible = True
                Me.Cmd_Avanti.Text = "Ripristina"

                If InstallMode = tsEnumInstallType.tsInstallDatabase Then
                    Me.Cmd_Fine.Text = "Fine"
                Else
                    Me.Cmd_Fine.Text = "Esci"
                End If
                ' The first backup tab is selected each time this panel is opened.
                Me.Tab_Backup.SelectedIndex = 0
                ' The database name is reset to "JALVOTRO" on every visit to this panel.
                Me.Txt_DatabaseName2.Text = "JALVOTRO"
                Application.DoEvents()
                ' SQLServerDataPath is refreshed before the name-change handler runs, and the
                ' handler is called directly because the name may already be "JALVOTRO", in which
                ' case no event fires.
                SQLServerDataPath = GetDefaultDataPath()
                Txt_DatabaseName_TextChanged(Me.Txt_DatabaseName2, New EventArgs)

                ' File.Exists tests for a file named Gammacq, not a folder. The ApplicationPath
                ' candidate is checked second, so it overrides the strCurrentInstLocation one.
                If File.Exists(strCurrentInstLocation & "\Gammacq") Then
                    Me.Txt_BackupPath2.Text = strCurrentInstLocation & "\Gammacq"
                End If

                If File.Exists(ApplicationPath & "\Gammacq") Then
                    Me.Txt_BackupPath2.Text = ApplicationPath & "\Gammacq"
                    Exit Sub
                End If

            ' This step shows no frame and leaves PannelloCorrente and the buttons unchanged, so
            ' with every frame hidden above, the form body is empty.
            Case tsEnumPannelli.tsScript

            Case tsEnumPannelli.tsInstallaModuli

                Me.lbl_installamoduli.Text = "Selezione moduli " & LabelApplicazione
                Me.Controls("_Fme_" & 8).Visible = True
                PannelloCorrente = tsEnumPannelli.tsInstallaModuli
                Me.Cmd_Indietro.Visible = True
                Me.Cmd_Avanti.Visible = True

                Me.AcceptButton = Me.Cmd_Avanti

                ' Uninstall swaps the summary list for the module list view and labels Next
                ' "Rimuovi". Otherwise ProduciRiepilogo fills the summary before the modules are
                ' loaded.
                If InstallMode = tsEnumInstallType.tsInstallUninstall Then
                    Me.LST_RIEPILOGO.Visible = False
                    Me.Lvw_Moduli.Visible = True
                    Me.Cmd_Avanti.Text = "Rimuovi"
                    Me.lbl_installamoduli.Text = "Rimozione moduli " & LabelApplicazione
                    Me.Lbl_InCorso.Text = ""
                Else
                    Me.Cmd_Avanti.Text = "Installa"
                    Me.lbl_installamoduli.Text = "Aggiornamento moduli " & LabelApplicazione
                    Call ProduciRiepilogo()
                End If

                ' In automatic mode the title is replaced by the newer-version message, whichever
                ' mode set it above.
                If Authomatic Then
                    Me.lbl_installamoduli.Text = "E' stata rilevata sul server una versione più recente di " & LabelApplicazione & ". Si sta procedendo con l'aggiornamento dei programmi."
                    Me.Lbl_InCorso.Text = ""
                End If

                Me.Cmd_Fine.Text = "Esci"

                Me.Cmd_Avanti.Focus()

                Application.DoEvents()
                ' The AppStarting cursor covers the server-folder check. It is reset on both the
                ' success and the failure path.
                Me.Cursor = Cursors.AppStarting

                ' Server installs need the source folder under strCurrentInstLocation. When it
                ' exists, SourceDirectory and CrystalDirectoryServer are overwritten from it,
                ' replacing values chosen on earlier panels.
                If InstallMode = tsEnumInstallType.tsInstallServer Then
                    If Directory.Exists(strCurrentInstLocation & "\SolraDex Software\" & LabelApplicazione) Then
                        SourceDirectory = strCurrentInstLocation & "\SolraDex Software\" & LabelApplicazione
                        CrystalDirectoryServer = strCurrentInstLocation & "\Windows\Crystal"
                    Else
                        MsgBox("Percorso '" & strCurrentInstLocation & "\SolraDex Software\" & LabelApplicazione & "' non trovato.", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
                        Me.Cursor = Cursors.Default
                        ' If the folder is missing, Next is disabled and the module list is never
                        ' loaded. Nothing in this method re-enables Next except a passing
                        ' minimum-requirements check.
                        Me.Cmd_Avanti.Enabled = False
                        Exit Sub
                    End If
                End If

                Me.Cursor = Cursors.Default

                ' The modules are loaded only after the mode-specific setup above, so in server
                ' mode the list comes from the source folder just set.
                CaricaModuli(Engine.GetModuli)

            Case tsEnumPannelli.tsPrerequisiti

                SetLbl_Commento("Controllo prerequisiti sistema operativo")

                Me.Controls("_Fme_" & 12).Visible = True
                PannelloCorrente = tsEnumPannelli.tsPrerequisiti

                ' EnableButtons runs first. Back and Exit are then hidden, and Next is moved to
                ' Exit's Left position. This method never moves it back.
                Call EnableButtons()
                Me.Cmd_Indietro.Visible = False
                Me.Cmd_Fine.Visible = False
                Me.Cmd_Avanti.Text = "Avanti >"
                Me.Cmd_Avanti.Visible = True
                Me.AcceptButton = Me.Cmd_Avanti
                Me.Cmd_Avanti.Left = Me.Cmd_Fine.Left
                Me.txt_riep.Text = "Nome         : " & OS.OS_Name & " " & OS.OS_ProductType & vbNewLine & "Versione     : " & OS.OS_Version & vbNewLine & "Build        : " & OS.OS_Build & vbNewLine & "Addizionali  : " & OS.OS_Additional & vbNewLine & "Service Pack : " & OS.OS_ServicePack & vbNewLine & "Suites       : " & OS.OS_Suite & vbNewLine & vbNewLine

                ' InStr returns the match position, and any non-zero value counts as True. For
                ' example, a product type of "Server" gives 1, so IsOSserver is set.
                If InStr(1, UCase(OS.OS_ProductType), "SERVER", CompareMethod.Text) Then
                    IsOSserver = True
                Else
                    IsOSserver = False
                End If
                OS = Nothing
                ' Only the two listed date formats add a line to the summary. Any other value,
                ' including an empty one, adds nothing.
                Dim valDatef As String = ReadIniValue(DestinationDirectory & "\Framework\Exe\Landatia.ini", "Database", "Date_format", False)
                Select Case UCase(valDatef)
                    Case "MM/DD/YYYY"
                        Me.txt_riep.Text = Me.txt_riep.Text & "Formato data server SQL: " & valDatef & " (Inglese)"
                    Case "DD/MM/YYYY"
                        Me.txt_riep.Text = Me.txt_riep.Text & "Formato data server SQL: " & valDatef & " (Italiano)"
                End Select


            Case tsEnumPannelli.tsRequisitiMinimiInstallazione
                PannelloCorrente = tsEnumPannelli.tsRequisitiMinimiInstallazione
                Me.Controls("_Fme_" & 13).Visible = True
                Me._Lbl_Install_10.Visible = True
                ' When the check passes, all three buttons are shown and Next and Exit are
                ' enabled. When it fails, Back and Next are shown, but Next keeps whatever Enabled
                ' state it already had.
                If VerificaRequisitiMinimiInstallazione() = True Then
                    Me.Cmd_Indietro.Visible = True
                    Me.Cmd_Avanti.Visible = True
                    Me.Cmd_Fine.Enabled = True
                    Me.Cmd_Fine.Visible = True

                    Me._Lbl_Install_10.Text = "Verifica requisiti minimi"
                    Me._Pic_LogoGE_1.Visible = False
                    Me._Pic_LogoGS_1.Visible = False


                    Me.Cmd_Avanti.Enabled = True

                Else
                    ' On failure the comment text names the edition chosen by JALVOTRO_SPRINT, and
                    ' the warning replaces the label text.
                    If JALVOTRO_SPRINT Then
                        Me.Pic_CommentoGS.Visible = False
                        SetLbl_Commento("Verifica requisiti minimi d'installazione di Jalvotro Sprint")
                    Else
                        Me._Pic_LogoGE_1.Visible = False
                        Me.Pic_CommentoGE.Visible = False
                        SetLbl_Commento("Verifica requisiti minimi d'installazione di Jalvotro Enterprise")
                        Me.Pic_CommentoGE.Visible = True
                    End If
                    Me._Lbl_Install_10.Visible = True
                    Me._Lbl_Install_10.Text = "La verifica dei requisiti d'installazione evidenzia situazioni potenzialmente dannose per il processo d'installazione/aggiornamento"
                    Me.Cmd_Indietro.Visible = True
                    Me.Cmd_Avanti.Visible = True
                End If


            Case tsEnumPannelli.tsFine

                lbl_fine.Text = "Installazione completata. Premere Fine per terminare."

                PannelloCorrente = tsEnumPannelli.tsFine
                Me.Controls("_Fme_" & 11).Visible = True

                ' Enter now triggers Cmd_Fine, because Back and Next are hidden on this final
                ' step.
                Me.AcceptButton = Me.Cmd_Fine
                If InstallMode = tsEnumInstallType.tsInstallUninstall Then
                    ' The error box is shown only when ErroriInstallazione is set. The uninstall
                    ' branch also hides the shortcut check box, which the install branch leaves as
                    ' it is.
                    If ErroriInstallazione Then
                        Me.lbl_fine.Text = "Si sono verificati errori nel corso della rimozione. Premere fine per terminare."
                        Me.Txt_ErroriInst.Visible = True
                    Else
                        Me.lbl_fine.Text = "Rimozione completata con successo. Premere fine per terminare."
                        Me.Txt_ErroriInst.Visible = False
                    End If
                    Me.Chk_Shortcut.Visible = False
                Else
                    If ErroriInstallazione Then
                        Me.lbl_fine.Text = "Si sono verificati errori nel corso dell'installazione. Premere fine per terminare."
                        Me.Txt_ErroriInst.Visible = True
                    Else
                        Me.lbl_fine.Text = "Installazione completata con successo. Premere fine per terminare."
                        Me.Txt_ErroriInst.Visible = False
                    End If
                End If

                Me.Cmd_Indietro.Visible = False
                Me.Cmd_Avanti.Visible = False
                Me.Cmd_Fine.Text = "Fine"
                Me.Cmd_Fine.Enabled = True
                Me.Cmd_Fine.Visible = True

                ' In automatic mode the shortcut box is unchecked as well as hidden, so a hidden
                ' box is never left checked.
                If Authomatic Then
                    Me.Chk_Shortcut.CheckState = CheckState.Unchecked
                    Me.Chk_Shortcut.Visible = False
                End If

                Me.Cmd_Fine.Focus()

        End Select

        ' Exit Sub keeps the normal path from running into the error label below.
        Exit Sub

' Errors are cleared and dropped here. The caller gets no signal, and the panel may be left partly
' set up.
LOCAL_ERROR:
        Err.Clear()
    End Sub
#End Region
End Class
