' Validates each wizard panel before moving on and chooses the next panel from InstallMode. It
' also builds the summary list, lists running processes and services that may interfere, and runs
' the prerequisite checks. Those checks set the IsValidProduct, IsValidPath, IsReqMinVer,
' IsValidSystem and IsValidReq flags, which BeforeChangePanel reads later. IsValidReq stays False
' until the checks have run, so the destination panel diverts to the requirements panel first.
' With Option Compare Text, the = and InStr string comparisons in this file ignore case.
Option Compare Text

Partial Friend Class FRM_SETUP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the input of the given panel and moves forward only through ActivatePanel. Every
    ''' earlier Exit Sub leaves the wizard on the current panel. Errors go to ChkError, except in
    ''' the connection case, which switches to Resume Next.
    ''' </summary>
    Private Sub BeforeChangePanel(ByRef CurrentPanel As tsEnumPannelli)
        On Error GoTo ChkError

        Dim blnOk As Boolean

        Select Case CurrentPanel
            Case tsEnumPannelli.tsPercorsoConfigurazione
                ' The trimmed path is stored before any check, so the later install, summary and
                ' pending-file checks all use this value even when the user is kept on this panel.
                DestinationDirectory = Trim(Txt_DirLocale.Text)
                ' Client and server installs need an existing folder, enough space and completed
                ' requirement checks. Any other mode only needs the folder to be reachable.
                If InstallMode = tsEnumInstallType.tsInstallClient Or InstallMode = tsEnumInstallType.tsInstallServer Then
                    If Not IO.Directory.Exists(DestinationDirectory) Then
                        MsgBox("La directory " & DestinationDirectory & " non esiste. " & vbCrLf & "Impossibile procedere.", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, LabelMsgboxApplicazione)
                        Exit Sub
                    End If

                    ' Low space only warns the user, and answering Yes continues.
                    If AvailableSpace < RequiredSpace Then
                        If MsgBox("Non c'è abbastanza spazio sulla unità prescelta per l'installazione! Proseguire?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, LabelMsgboxApplicazione) = MsgBoxResult.No Then
                            Exit Sub
                        End If
                    End If
                    ' IsValidReq is False until VerificaRequisitiMinimiInstallazione has finished.
                    ' The first pass through here therefore opens the requirements panel, which
                    ' later re-enters this routine.
                    If IsValidReq = False Then
                        ActivatePanel(tsEnumPannelli.tsRequisitiMinimiInstallazione)
                        Exit Sub
                    End If
                Else
                    If Not IO.Directory.Exists(DestinationDirectory) Then
                        MsgBox("La directory " & DestinationDirectory & " non è raggiungibile. Indicare un percorso valido.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, LabelMsgboxApplicazione)
                        Exit Sub
                    End If
                End If

                ' A server install goes to the connection panel when the script folder exists, and
                ' otherwise straight to module installation. A client install skips the database
                ' steps. Other modes leave the Select without changing panel.
                If InstallMode = tsEnumInstallType.tsInstallServer Then
                    'LOAD DATABASE LIST
                    If Not IO.Directory.Exists(ScriptDirectory) Then
                        ActivatePanel(tsEnumPannelli.tsInstallaModuli)
                    Else
                        ActivatePanel(tsEnumPannelli.tsConnessione)
                    End If
                    Exit Sub
                ElseIf InstallMode = tsEnumInstallType.tsInstallClient Then
                    ActivatePanel(tsEnumPannelli.tsInstallaModuli)
                    Exit Sub
                End If

            Case tsEnumPannelli.tsScript
                ScriptDirectory = Trim(Txt_DirScript.Text)
                'LOAD DATABASE LIST
                If "" = ("" & ScriptDirectory) Then
                    MsgBox("Specificare la directory che contiene gli Script SQL.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, LabelMsgboxApplicazione)
                    Exit Sub
                End If

                If Not IO.Directory.Exists(ScriptDirectory) Then
                    MsgBox("Directory script non trovata o non raggiungibile", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, LabelMsgboxApplicazione)
                    Exit Sub
                End If
                ' The database list and the align button appear only after the script folder has
                ' been validated.
                LST_DATABASE.Visible = True
                Cmd_AllineaDB.Visible = True

                ActivatePanel(tsEnumPannelli.tsScript)
            Case tsEnumPannelli.tsConnessione
                ' From here a failing statement is skipped rather than reported, so errors during
                ' the connection test never reach ShowError.
                On Error Resume Next
                DisableButtons()

                If InstallMode = tsEnumInstallType.tsInstallServer Or InstallMode = tsEnumInstallType.tsInstallDatabase Then
                    ' vbDefaultButton2 makes No the default, so pressing Enter stops here with the
                    ' buttons re-enabled.
                    If Txt_SaPassword.Text = "" Then
                        If vbNo = MsgBox("L'installazione con password vuota per l'utente SQL """ & Txt_SaLogin.Text & _
                                     """ non è consentita." & vbCrLf & "La fase di aggiornamento del database potrebbe essere compromessa." & vbCrLf & _
                                     "Impostare una password per l'utente SQL """ & Txt_SaLogin.Text & """ da Management Studio." & vbCrLf & vbCrLf & _
                                     "Si desidera proseguire comunque nell'installazione?", vbCritical Or vbDefaultButton2 Or vbYesNo, LabelMsgboxApplicazione) Then
                            EnableButtons()
                            Exit Sub
                        End If
                    End If

                    Me.Cursor = Cursors.AppStarting
                    DisableButtons()

                    ' The stored credentials are trimmed, while the blank-password check above
                    ' reads the raw text. A password of three spaces passes that check but is
                    ' stored as "".
                    SaLogin = Trim(Txt_SaLogin.Text)
                    SaPassword = Trim(Txt_SaPassword.Text)
                    SaWorkstation = Trim(Txt_SaWorkstation.Text)
                    blnOk = TestConnessione(True)
                    ' On success the script-choice panel follows. On failure the user may still
                    ' skip to module installation without updating any database.
                    If blnOk Then
                        Me.Cursor = Cursors.Default
                        EnableButtons()
                        ActivatePanel(tsEnumPannelli.tsScegliScript)
                        Exit Sub
                    Else
                        EnableButtons()
                        Me.Cursor = Cursors.Default

                        If vbNo = MsgBox("Impossibile stabilire una connessione con SQL Server. Controllare i parametri di connessione." & vbCrLf & "Si desidera proseguire comunque nell'installazione?", vbQuestion Or vbCritical Or vbYesNo, LabelMsgboxApplicazione) Then
                            Exit Sub
                        End If
                        ActivatePanel(tsEnumPannelli.tsInstallaModuli)
                    End If
                End If

            Case tsEnumPannelli.tsScegliScript
                ' Yes continues to module installation even when no database has been updated.
                If Not AlmenoUnDBAggiornato Then
                    If vbNo = MsgBox("Nessun database aggiornato." & vbCrLf & "Per aggiornare uno o più database selezionarlo dalla lista e premere 'Aggiorna'." & vbCrLf & "Proseguire comunque?", vbQuestion Or vbYesNo, "Avviso") Then
                        Exit Sub
                    End If
                End If

                ActivatePanel(tsEnumPannelli.tsInstallaModuli)
            Case tsEnumPannelli.tsInstallaModuli
                LST_RIEPILOGO.Visible = False
                ' JALVOTRO_SPRINT hides the module list.
                If JALVOTRO_SPRINT Then
                    Lvw_Moduli.Visible = False
                Else
                    Lvw_Moduli.Visible = True
                End If

                If InstallMode = tsEnumInstallType.tsInstallServer Then
                    ' For a server install with no source folder, the loop checks each CD-ROM
                    ' drive for the product folder. The first match sets SourceDirectory and the
                    ' report folder on the same drive; for example, drive "E:\" gives a path
                    ' starting with "E:\".
                    If Not IO.Directory.Exists(SourceDirectory) Then
                        For Each Unita In DriveCollection
                            If Unita.DriveType = IO.DriveType.CDRom Then
                                If IO.Directory.Exists(Unita.Name + "SolraDex Software\" + LabelApplicazione) Then
                                    SourceDirectory = Unita.Name + "SolraDex Software\" + LabelApplicazione
                                    CrystalDirectoryServer = Unita.Name + "Windows\Crystal"
                                    Exit For
                                End If
                            End If
                        Next

                        ' Whether or not a drive matched, OK raises the Next click again, which
                        ' re-runs these checks. Cancel stays on the panel.
                        If vbOK = MsgBox("Inserire il dischetto d'installazione e premere OK", vbQuestion Or vbOKCancel Or vbCritical, LabelMsgboxApplicazione) Then
                            Cmd_Avanti_Click(Cmd_Avanti, New System.EventArgs())
                        End If
                        Exit Sub
                    End If
                End If

                ' The buttons stay disabled during the install run and are re-enabled here only
                ' when an early validation fails.
                DisableButtons()

                If Not IO.Directory.Exists(DestinationDirectory) Then
                    MsgBox("Directory destinazione inesistente o irraggiungibile", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, LabelMsgboxApplicazione)
                    EnableButtons()
                    Exit Sub
                End If

                ' Client and server modes copy modules from SourceDirectory. Every other mode
                ' uninstalls them. Both paths take the module list from Engine.GetModuli.
                If InstallMode = tsEnumInstallType.tsInstallClient Or InstallMode = tsEnumInstallType.tsInstallServer Then
                    If Not IO.Directory.Exists(SourceDirectory) Then
                        MsgBox("Directory sorgente inesistente o irraggiungibile", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, LabelMsgboxApplicazione)
                        EnableButtons()
                        Exit Sub
                    End If
                    Install(Engine.GetModuli())
                Else
                    Uninstall(Engine.GetModuli())
                End If

                ' When Engine reports StopExecution the wizard stays on this panel. Otherwise it
                ' shows the final panel and Enter triggers Finish.
                If Engine.StopExecution Then
                    Exit Sub
                End If

                ActivatePanel(tsEnumPannelli.tsFine)
                Me.AcceptButton = Cmd_Fine

            Case tsEnumPannelli.tsFine

                ' On a server OS, system DLLs are copied with the progress bar shown. DoEvents
                ' repaints the labels before the blocking copy, and OnExecution is True only while
                ' the copy runs.
                If (IsOSserver = True) Then
                    Lbl_CopiaInCorso.Text = "Installazione file di sistema in corso..."
                    lbl_AggSystem32.Text = ""
                    Bar_Progress.Value = 0
                    Bar_Progress.Visible = True
                    Label12.Visible = True
                    lbl_AggSystem32.Visible = True
                    Application.DoEvents()
                    OnExecution = True
                    Call Engine.CopyDLLSystem32()
                    OnExecution = False
                    Bar_Progress.Visible = False
                End If

                ActivatePanel(tsEnumPannelli.tsFine)

            Case tsEnumPannelli.tsRequisitiMinimiInstallazione

                ' Any failed flag prompts the user, with No as the default. The running-task and
                ' administrator results are not part of this gate.
                If IsValidProduct = False Or IsReqMinVer = False Or IsValidPath = False Or (IsValidSystem = False) Then
                    If MsgBox("Attenzione prima di proseguire è necessario controllare che siano soddisfatti tutti i requisiti minimi d'installazione ! " & vbCrLf & "Si desidera procedere comunque? (NON CONSIGLIATO)", vbCritical Or vbDefaultButton2 Or vbYesNo, "Avviso") = vbNo Then Exit Sub
                End If
                ' Re-enters this routine with the locale panel, as if the user had just left it.
                BeforeChangePanel(tsEnumPannelli.tsScegliLocale)

            Case tsEnumPannelli.tsCopiaSystem32
        End Select
        Exit Sub

ChkError:
        ShowError(Err(), "BeforeChangePanel")
    End Sub

    ''' <summary>
    ''' Fills the summary list with the source and destination paths, each indented five spaces
    ''' under its caption. Errors are ignored and cleared at the end.
    ''' </summary>
    Private Sub ProduciRiepilogo()
        On Error Resume Next
        LST_RIEPILOGO.Items.Clear()

        LST_RIEPILOGO.Items.Add("Installazione " & LabelApplicazione)
        LST_RIEPILOGO.Items.Add("")

        LST_RIEPILOGO.Items.Add("Percorso origine: ")
        LST_RIEPILOGO.Items.Add("     " & strCurrentInstLocation)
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
    ''' Late binding sets BackColor on each direct child of the form. Resume Next skips any control
    ''' where the assignment fails. The button frame then gets a fixed OLE colour value instead of
    ''' white.
    ''' </summary>
    Private Sub TurnColorToWhite()
        On Error Resume Next

        Dim Ele
        For Each Ele In Me.Controls
            Ele.BackColor = System.Drawing.Color.White
        Next
        Fme_Pulsantiera.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
        Me.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub SetLbl_Commento(ByVal Testo As String)
    End Sub

    ''' <summary>
    ''' Lists running processes whose names match a fixed list, then running services, then a footer
    ''' line. The result subtracts the two header lines and the footer: two matches give 5 items,
    ''' and 5 − 3 = 2. On error the function returns 0 and sets ProcResult to 1.
    ''' </summary>
    Function CaricaProcessi() As Integer
        On Error GoTo ErrorHandle
        Dim PRCs() As Process = {}
        Dim tsExecution As Object
        Dim i As Integer

        Dim Lista(200) As Integer

        List1.Items.Clear()
        List1.Items.Add("I seguenti programmi programmi sono in esecuzione sul sistema ")
        List1.Items.Add("e potrebbero compromettere l'installazione/aggiornamento del gestionale.")

        tsExeNames = New Object() {"JalvotroMonitorEventi", "Startup", "TMS_PGMEXEC", "Jalvotro Enterprise Setup", "Jalvotro Sprint Setup", _
            "JalvotroMonitorRC", "JalvotroMonitorLM", "JalvotroMonitorImpExp", _
            "JalvotroMonitorEventService", "DrameliaService", "JalvotroUpdaterService", "Tustena.ServiceManager", "Tustena.Components.TustenaServiceManager"}

        PRCs = Process.GetProcesses()
        For i = 0 To PRCs.Length - 1
            For Each tsExecution In tsExeNames
                ' ProcessName has no extension and both sides are lower-cased. Skipping the
                ' current process Id keeps this setup from listing itself when its own name is on
                ' the list.
                If PRCs(i).ProcessName.ToLower = tsExecution.ToString.ToLower And PRCs(i).Id <> Process.GetCurrentProcess.Id Then
                    List1.Items.Add(" - " & tsExecution)
                End If
            Next
        Next

        CaricaServizi()

        List1.Items.Add("Si raccomanda di chiuderli prima di proseguire.")
        CaricaProcessi = List1.Items.Count - 3
        Exit Function
ErrorHandle:
        ShowError(Err(), "CaricaProcessi")
        Err.Clear()
        ProcResult = 1
    End Function

    ''' <summary>
    ''' Queries WMI Win32_Service and adds each running service whose name contains one of three
    ''' fixed names, ignoring case. Any error ends the routine silently.
    ''' </summary>
    Public Sub CaricaServizi()
        On Error GoTo EndProc
        Dim Servizi, Servizio, MyService
        Dim ListaServizi() As String

        Servizi = GetObject("winmgmts:{impersonationLevel=impersonate}").InstancesOf("Win32_Service")

        For Each Servizio In Servizi
            ListaServizi = New String() {"JalvotroMonitorEventService", "DrameliaService", "JalvotroUpdaterService"}
            For Each MyService In ListaServizi
                If InStr(Servizio.Name, MyService, CompareMethod.Text) > 0 Then
                    If Servizio.State = "Running" Then
                        ' This is a prefix search that also covers sub-items, so a service is
                        ' skipped if an item already starts with its name. Process entries begin
                        ' with " - ", so they never match here.
                        If List1.FindItemWithText(Servizio.Name, True, 0, True) Is Nothing Then
                            List1.Items.Add(Servizio.Name)
                        End If
                    End If
                End If
            Next
        Next
        Servizio = Nothing
        Servizi = Nothing
        Exit Sub
EndProc:
        Err.Clear()
    End Sub

#Region "Installazione e diagnostica"

    ''' <summary>
    ''' Runs the checks in order, updating icons, detail lists and flags. It returns True only when
    ''' the product, minimum version, path and system checks pass. IsValidSystem starts True and can
    ''' only be cleared. IsValidReq is set True at the end whatever the outcome, marking the checks
    ''' as done.
    ''' </summary>
    Private Function VerificaRequisitiMinimiInstallazione() As Boolean
        IsValidSystem = True
        IsValidReq = False

        Dim CongruenzaprodottoOk As Boolean = VerificaCongruenzaProdotto()
        Dim PathOk As Boolean = VerificaPercorsoInstallazione()
        List1.Items.Clear()
        List2.Items.Clear()
        List3.Items.Clear()
        List4.Items.Clear()
        List5Sistema.Clear()
        ' ListView.Clear removes columns as well as items, so the column must be added again after
        ' each clear.
        List5Sistema.Columns.Add("desc", 470)


        'UC 1'
        _Lbl_install_Sistema.Text = "Verifica di sistema"
        picSistema.Image = My.Resources.checked
        picListSistema.Visible = False
        ' The four branches cover every combination of the product and path results. Each branch
        ' sets both flags and the detail list.
        If CongruenzaprodottoOk = True And PathOk = True Then
            _Lbl_Install_9.Text = "Verifica congruenza prodotto"
            picMinReq.Image = My.Resources.checked
            picListPath.Visible = False
            IsValidProduct = True
            IsValidPath = True
        ElseIf CongruenzaprodottoOk = False And PathOk = True Then
            _Lbl_Install_9.Text = "Il prodotto non può essere installato nel percorso scelto"
            List3.Items.Add("Il nome del prercorso d'installazione non corrisponde al nome prodotto")
            picMinReq.Image = My.Resources._error
            picListPath.Visible = True
            IsValidProduct = False
            IsValidPath = True
        ElseIf CongruenzaprodottoOk = True And PathOk = False Then
            _Lbl_Install_9.Text = "Il prodotto non può essere installato nel percorso scelto"
            List3.Items.Add("Installare il pordotto in Drive:\SolraDex Software\" & LabelApplicazione)
            picMinReq.Image = My.Resources._error
            picListPath.Visible = True
            IsValidProduct = True
            IsValidPath = False

        ElseIf CongruenzaprodottoOk = False And PathOk = False Then
            _Lbl_Install_9.Text = "Il prodotto non può essere installato nel percorso scelto"
            List3.Items.Add("Il nome del prercorso d'installazione non corrisponde al nome prodotto")
            List3.Items.Add("Installare il pordotto in NomeDrive:\SolraDex Software\" & LabelApplicazione)
            picMinReq.Image = My.Resources._error
            picListPath.Visible = True
            IsValidProduct = False
            IsValidPath = False
        End If


        'UC 2'
        If VerificaInstallazioneEsistente() = True Then
            'check di pending'
            picComp.Image = My.Resources.checked
            picLstComp.Visible = False
            IsReqMinVer = True
            ' Any pending-overwrite file under the installed modules marks the system check as
            ' failed and shows the explanation lines.
            If ControlloPendingOverwrite() = False Then
                List5Sistema.Items.Add(New ListViewItem(" - Nell 'installazione sono presenti file di tipo pending, l’installazione "))
                List5Sistema.Items.Add(New ListViewItem("risulta pertanto corrotta ed è necessario reinstallare l’applicazione."))
                List5Sistema.Items.Add(New ListViewItem("(I file pending possono essere causati da aggiornamenti effettuati con "))
                List5Sistema.Items.Add(New ListViewItem("l’applicativo o parte dello stesso in uso da schedulazioni, dallo "))
                List5Sistema.Items.Add(New ListViewItem("startup aperto o da programmi di terze parti)"))
                picSistema.Image = My.Resources._error
                _Lbl_install_Sistema.Text = "Rilevati problemi di sistema"
                picListSistema.Visible = True
                IsValidSystem = False

            End If

        Else
            picLstComp.Visible = False
            picComp.Image = My.Resources._error
            List2.Items.Add("Nessuna installazione di Jalvotro rilevata")
            IsReqMinVer = False
        End If

        ' This result overwrites IsReqMinVer and the compatibility icon set by the
        ' existing-installation check above.
        If VerificaVersioneMinima() Then
            IsReqMinVer = True
            picComp.Image = My.Resources.checked
            picLstComp.Visible = False
        Else
            IsReqMinVer = False
            picLstComp.Visible = True
            picComp.Image = My.Resources._error
        End If

        ' An antivirus problem also marks the system check as failed.
        If VerificaAntivirus() = False Then
            picSistema.Image = My.Resources._error
            _Lbl_install_Sistema.Text = "Rilevati problemi di sistema"
            picListSistema.Visible = True
            IsValidSystem = False
        End If

        'UC 3'

        If VerificaTaskAperti() Then
            _Lbl_Install_6.Text = "Verifica programmi SolraDex in esecuzione "
            picProc.Image = My.Resources.checked
            picList.Visible = False
            IsCloseTask = True
        Else
            _Lbl_Install_6.Text = "Rilevati programmi SolraDex in esecuzione"
            picProc.Image = My.Resources._error
            picList.Visible = True
            IsCloseTask = False
        End If

        'UC 4'
        VerificaCredenziali()
        ' UtenteIsAdmin is read after VerificaCredenziali runs. It only affects the display, not
        ' the function's result.
        If UtenteIsAdmin Then
            _Lbl_Install_11.Text = "Verifica permessi utente"
            picUser.Image = My.Resources.checked
            picListUser.Visible = False
        Else
            _Lbl_Install_11.Text = "Verifica account utente non superata "
            picUser.Image = My.Resources._error

            picListUser.Visible = True
            List4.Items.Add("L'utente non è Amministratore ")

        End If


        If IsValidProduct = True And IsReqMinVer = True And IsValidPath = True And IsValidSystem Then
            VerificaRequisitiMinimiInstallazione = True
        Else
            VerificaRequisitiMinimiInstallazione = False
        End If

        ' Marks the checks as completed, so BeforeChangePanel stops redirecting to the
        ' requirements panel.
        IsValidReq = True
    End Function

    ''' <summary>
    ''' For each module whose folder exists under the destination, searches all subfolders for
    ''' *.PendingOverwrite and returns False on the first hit. Missing module folders are skipped,
    ''' and no hits give True.
    ''' </summary>
    Private Function ControlloPendingOverwrite() As Boolean

        Dim PendingOverwriteFile As String
        Dim ModuloCorrente As Modulo
        For Each ModuloCorrente In Engine.GetModuli
            If IO.Directory.Exists(DestinationDirectory & "\" & ModuloCorrente.Cartella1) Then
                For Each PendingOverwriteFile In IO.Directory.GetFiles(DestinationDirectory & "\" & ModuloCorrente.Cartella1, "*.PendingOverwrite", IO.SearchOption.AllDirectories)
                    Return False
                Next
            End If
        Next
        Return True
    End Function


    ''' <summary>
    ''' Compares the text after the last backslash with LabelApplicazione, ignoring case.
    ''' "C:\Apps\Foo" yields "Foo". Text without a backslash is compared whole, and a trailing
    ''' backslash leaves an empty segment.
    ''' </summary>
    Private Function VerificaCongruenzaProdotto() As Boolean

        Dim Pos As Short                    ' Posizione
        Dim HDDName As String

        'Analisi stringa'
        Pos = InStrRev(Txt_DirLocale.Text, "\")

        HDDName = Microsoft.VisualBasic.Right(Txt_DirLocale.Text, Len(Txt_DirLocale.Text) - Pos)


        If Strings.UCase(LabelApplicazione) = Strings.UCase(HDDName) Then

            Return True
        Else

            Return False

        End If

    End Function
    ''' <summary>
    ''' Returns an untyped Boolean. Any runtime error during the string handling returns False
    ''' through ErrHand.
    ''' </summary>
    Private Function VerificaPercorsoInstallazione()

        On Error GoTo ErrHand
        Dim Pos1 As Short                    ' Posizione
        Dim Pos2 As Short                ' Posizione
        Dim CurrentLen As Object
        Dim Cartella As String

        'Analisi stringa'

        Dim strDir() As String  ' per tokenizzazione ottenere la sottostringa dopo la stringa "SolraDex Software"

        Pos1 = InStrRev(Txt_DirLocale.Text, "\")
        ' A path ending in a backslash leaves an empty last segment, so the comparison below
        ' fails and False is returned.
        Pos2 = InStrRev(Txt_DirLocale.Text, "\", Pos1 - 1)
        CurrentLen = Len(Txt_DirLocale.Text)

        ' The text after the second-to-last backslash is kept. For "D:\X\Y\Z", Pos1 is 7, Pos2 is
        ' 5, and Right takes 8 − 5 = 3 characters, giving "Y\Z".
        Cartella = Microsoft.VisualBasic.Right(Txt_DirLocale.Text, CurrentLen - Pos2)
        strDir = Strings.Split(Cartella, "\")

        ' The last two path segments must be "SolraDex Software\" plus LabelApplicazione, ignoring
        ' case. For example, "D:\SolraDex Software\Jalvotro" passes when LabelApplicazione is
        ' "Jalvotro".
        If Strings.UCase("SolraDex Software\" & LabelApplicazione) = Strings.UCase(Cartella) Then
            Return True
        Else
            Return False
        End If
ErrHand:
        Return False
    End Function
#End Region

End Class
