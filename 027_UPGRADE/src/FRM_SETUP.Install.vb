' Runs the setup wizard's install and uninstall passes and switches between its panels.
' ActivatePanel hides every frame and shows the one for the requested step, setting buttons and
' prompts. On the modules panel in server mode it also fills SourceDirectory and
' CrystalDirectoryServer, which Install later reads. Install and Uninstall walk the checked rows
' of the module list view, map each row to an entry of the Moduli array and pass its folder to
' Engine; Install then runs the font, CRUFL and install counter steps. ErroriInstallazione, set
' when leftover pending files are found, decides what the final panel shows.
Option Compare Text
Option Strict Off
Option Explicit On
Partial Friend Class FRM_SETUP
	Inherits System.Windows.Forms.Form
	' oggetto principale

	Private Sub Install(ByRef Moduli() As Modulo)
		Dim Item As System.Windows.Forms.ListViewItem
		Dim i As Short
		Dim Directory As String
		' Collects the full path of each leftover *.PendingOverwrite file found after a module
		' upgrade.
		Dim ListaDirectoryPendingOverwrite As New List(Of String)
		' Any runtime error from here on jumps to ENDINSTALL, which hides the bar, restores the
		' cursor and reports through ShowError, skipping every later step.
		On Error GoTo ENDINSTALL
		' Cleared before starting so that only a stop requested during this run makes the font
		' step below close the form.
		Engine.StopExecution = False
		' rendo visibile la barra
		Bar_Progress.Visible = True
		' in entrambi i casi del comando non è previsto l'overwrite
		' solo se impostato via codice (caso del prl)
		SovrascriviTutti = False
		NonSovrascrivereNulla = False
		' rendo il cursore di attesa
		Me.Cursor = System.Windows.Forms.Cursors.AppStarting
		' rendo disabilitata la listview
		Lvw_Moduli.Enabled = False
		' mando dei doevents per eliminare
		' l'effetto pirotecnia
		System.Windows.Forms.Application.DoEvents()
		' ciclo di installazione dei
		' moduli
		For i = 0 To Lvw_Moduli.Items.Count - 1
			Item = Lvw_Moduli.Items.Item(i)
			' se è stata selezionato
			' l'installazione del modulo
			If Item.Checked Then
				' per la sicurezza
				Item.EnsureVisible()
				' lo metto in grassetto per far vedere
				' quale sto installando
				Item.Font = New System.Drawing.Font(Item.Font, Drawing.FontStyle.Bold)
				' metto come modulo corrente il label
				' che lo identifica e rendo visibile
				' il nome del programma
				Lbl_InCorso.Visible = True
				LBL_ModuloCorrente.Visible = True
				' azzero la barra di progresso
				Bar_Progress.Value = 0
				' The row name holds a one-character prefix and a 1-based index: a row named like
				' "M3" gives Mid = "3", late binding turns that into 3 - 1 = 2, and Moduli(2)
				' supplies the label and folder.
				Lbl_InCorso.Text = "Aggiornamento " & Moduli(Mid(Item.Name, 2) - 1).Label & " in corso ..."
				' rinfresco, per vedere i
				' cambiamenti
				System.Windows.Forms.Application.DoEvents()
				' facci' un po' vedere
				Engine.UpgradeModulo(Moduli(Mid(Item.Name, 2) - 1).Cartella1)
				' rimetto il font forma iniziale
				Item.Font = New Font(Item.Font, FontStyle.Regular)
				' A module's folder is scanned recursively for leftover .PendingOverwrite files
				' only if it exists under DestinationDirectory.
				If IO.Directory.Exists(DestinationDirectory & "\" & Moduli(Mid(Item.Name, 2) - 1).Cartella1) Then
					For Each Directory In IO.Directory.GetFiles(DestinationDirectory & "\" & Moduli(Mid(Item.Name, 2) - 1).Cartella1, "*.PendingOverwrite", IO.SearchOption.AllDirectories)
						ListaDirectoryPendingOverwrite.Add(Directory)
						' Each hit is logged relative to the install root: with
						' DestinationDirectory "C:\App", the file
						' "C:\App\Mod\a.dll.PendingOverwrite" is reported as "\Mod\a.dll".
						' ErroriInstallazione then makes the tsFine panel show the error box.
						Txt_ErroriInst.Text &= Directory.Replace(".PendingOverwrite", "").Replace(DestinationDirectory, "") & " pending presente, installazione corrotta." & vbCrLf
						ErroriInstallazione = True
					Next
				End If
			End If
		Next i
		'INSTALLAZIONE FONTS
		On Error GoTo INSTALLAZIONEFONTS
' Fonts are installed once per run, after all modules, whatever rows were checked.
INSTALLAZIONEFONTS:
		On Error GoTo ENDINSTALL
		Bar_Progress.Value = 0
		LBL_ModuloCorrente.Text = "Installazione Fonts in corso..."
		Lbl_InCorso.Text = "Installazione Fonts in corso..."
		System.Windows.Forms.Application.DoEvents()
		OnExecution = True
		Engine.InstallaFont()
		' StopExecution is read right after the font step; when it is set, the form closes and the
		' CRUFL and counter steps are skipped.
		If Engine.StopExecution Then
			Me.Close()
			Exit Sub
		End If
		OnExecution = True
		' CrystalDirectoryServer is filled by ActivatePanel on the modules panel in server mode;
		' when it is empty or the folder is absent, the CRUFL upgrade is skipped.
		If IO.Directory.Exists(CrystalDirectoryServer) Then
			LBL_ModuloCorrente.Text = "Aggiornamento CRUFL in corso..."
			Lbl_InCorso.Text = "Aggiornamento CRUFL in corso..."
			Bar_Progress.Value = 0
			System.Windows.Forms.Application.DoEvents()
			OnExecution = True
			Engine.UpgradeCRUFL(New IO.DirectoryInfo(CrystalDirectoryServer))
			OnExecution = False
		End If
		' Runs whether or not the CRUFL step ran, as the last Engine call of a run that was not
		' stopped.
		Engine.AggiornaProgressivoInstallazione()
		' chiudo
		Bar_Progress.Value = 0
		Bar_Progress.Visible = False
		Lbl_InCorso.Visible = False
		LBL_ModuloCorrente.Visible = False
		Me.Cursor = System.Windows.Forms.Cursors.Default
		System.Windows.Forms.Application.DoEvents()
		Exit Sub
' Reached on any error; unlike the normal exit, the labels stay visible and the list view stays
' disabled.
ENDINSTALL:
		Bar_Progress.Value = 0
		Bar_Progress.Visible = False
		Me.Cursor = System.Windows.Forms.Cursors.Default
		ShowError(CType(Err, ErrObject), "Install")
	End Sub

	''' <summary>
	''' Mirrors Install for removal. Each checked row's folder goes to Engine.UninstallModulo, then
	''' Engine.UninstallCRUFL runs once regardless of which rows were checked. There is no
	''' pending-file scan, font step or counter update.
	''' </summary>
	Private Sub Uninstall(ByRef Moduli() As Modulo)
		Dim i As Short
		Dim Item As System.Windows.Forms.ListViewItem
		On Error GoTo ENDUNINSTALL
		Engine.StopExecution = False
		' rendo visibile la barra
		Lbl_InCorso.Visible = True
		LBL_ModuloCorrente.Visible = True
		Bar_Progress.Visible = True
		Me.Cursor = System.Windows.Forms.Cursors.AppStarting
		On Error GoTo ENDUNINSTALL
		Engine.StopExecution = False
		' rendo visibile la barra
		Bar_Progress.Value = 0
		Bar_Progress.Visible = True
		' in entrambi i casi del comando non è previsto l'overwrite
		' solo se impostato via codice (caso del prl)
		SovrascriviTutti = False
		NonSovrascrivereNulla = False
		' rendo il cursore di attesa
		Me.Cursor = System.Windows.Forms.Cursors.AppStarting
		' The status label is set once for the whole pass rather than per module.
		Lbl_InCorso.Text = "Eliminazione moduli in corso..."
		' ciclo di installazione dei moduli
		For i = 0 To Lvw_Moduli.Items.Count - 1
			Item = Lvw_Moduli.Items.Item(i)
			' se è stata selezionato
			' l'installazione del modulo
			If Item.Checked Then
				' per la sicurezza
				Item.EnsureVisible()
				' lo metto in grassetto per far vedere
				' quale sto installando
				Item.Font = New System.Drawing.Font(Item.Font, Drawing.FontStyle.Bold)
				' rinfresco, per vedere i
				' cambiamenti
				System.Windows.Forms.Application.DoEvents()
				' facci' un po' vedere
				Engine.UninstallModulo(Moduli(Mid(Item.Name, 2) - 1).Cartella1)
				' rimetto il font forma iniziale
				Item.Font = New System.Drawing.Font(Item.Font, Drawing.FontStyle.Regular)
			End If
		Next i
		Engine.UninstallCRUFL()
		' chiudo
		Bar_Progress.Value = 0
		Bar_Progress.Visible = False
		Lbl_InCorso.Visible = False
		LBL_ModuloCorrente.Visible = False
		Me.Cursor = System.Windows.Forms.Cursors.Default
		System.Windows.Forms.Application.DoEvents()
		Exit Sub
' On error only the cursor is restored before reporting; the bar and labels keep the state they
' had when the failure happened.
ENDUNINSTALL:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		ShowError(CType(Err, ErrObject), "RemoveInstallation")

	End Sub

	''' <summary>
	''' Shows the shell folder picker owned by hwnd, limited to file-system folders. It returns the
	''' chosen path, an empty string when no path is resolved, or Nothing after an error message.
	''' </summary>
	Public Function BrowseFolder(ByRef hwnd As Integer, ByRef DialogTitle As String) As String
		Dim tBrowseInfo As BROWSEINFO
		Dim dwIList As Integer
		Dim szPath As String
		Dim r As Integer
		Dim x As Short
		On Error GoTo BrowseFolder_Error
		tBrowseInfo.hOwner = hwnd
		tBrowseInfo.lpszTitle = DialogTitle
		tBrowseInfo.ulFlags = BIF_RETURNONLYFSDIRS
		tBrowseInfo.pszDisplayName = "Directory"
		' The result is an item ID list pointer held as an Integer; the shell returns 0 when the
		' user cancels.
		dwIList = SHBrowseForFolder(tBrowseInfo)
		' The API writes a null-terminated path into this preallocated 512-character buffer.
		szPath = Space(512)
		r = SHGetPathFromIDList(dwIList, szPath)
		' The ID list is allocated by the shell with the COM task allocator, so it is released
		' here whether or not a path was obtained.
		System.Runtime.InteropServices.Marshal.FreeCoTaskMem(New IntPtr(dwIList))
		If r Then
			' The path ends at the first Chr(0): for "C:\Data" followed by nulls, x is 8 and Left
			' keeps 7 characters.
			x = InStr(szPath, Chr(0))
			BrowseFolder = Microsoft.VisualBasic.Left(szPath, x - 1)
		Else
			BrowseFolder = ""
		End If
		Exit Function
BrowseFolder_Error:
		MsgBox("Errore: " & Err.Number & " " & Err.Description, MsgBoxStyle.Critical, "Errore")
	End Function

	''' <summary>
	''' Both install-type labels share this handler, and the index is the fourth part of the control
	''' name split on "_". "_Lbl_Install_1" gives "", "Lbl", "Install", "1" and selects client mode.
	''' Either choice then opens the local-folder panel.
	''' </summary>
	Private Sub Lbl_Install_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Lbl_Install_0.Click, _Lbl_Install_1.Click
		Dim Label As System.Windows.Forms.Label = eventSender
		Select Case CShort(Label.Name.Split("_"c)(3))
			Case 0
				InstallMode = tsEnumInstallType.tsInstallServer
				Me.ActivatePanel(tsEnumPannelli.tsScegliLocale)
			Case 1
				InstallMode = tsEnumInstallType.tsInstallClient
				Me.ActivatePanel(tsEnumPannelli.tsScegliLocale)
		End Select
	End Sub

	Private Sub Txt_DirLocale_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_DirLocale.TextChanged
		Dim DiskInfo As System.IO.DriveInfo
		' Errors are skipped line by line. If the drive of the typed path cannot be read,
		' AvailableSpace is shown as 0.
		On Error Resume Next
		' Uninstall mode shows no space figures, so the calculation is skipped.
		If InstallMode <> tsEnumInstallType.tsInstallUninstall Then
			' Only the root of the typed path is measured: "D:\Apps\X" is checked as drive "D:\".
			DiskInfo = My.Computer.FileSystem.GetDriveInfo(IO.Path.GetPathRoot(Trim(Txt_DirLocale.Text)))
			If JALVOTRO_SPRINT Then
				RequiredSpace = 318836736
			Else
				RequiredSpace = 318836736
			End If
			AvailableSpace = 0
			AvailableSpace = DiskInfo.AvailableFreeSpace
			' Both figures are converted from bytes to KB: 318836736 / 1024 = 311364 KB required.
			RequiredSpace = RequiredSpace / 1024
			AvailableSpace = AvailableSpace / 1024
			' The pattern groups thousands and keeps at least one digit, so 311364 shows as
			' "311,364 KB" (separator per current culture) and an unreadable drive shows as "0
			' KB".
			Lbl_SpazioDisponibile.Text = AvailableSpace.ToString("###,###,##0") & " KB"
			Lbl_SpazioRichiesto.Text = RequiredSpace.ToString("###,###,##0") & " KB"
		End If
	End Sub

	''' <summary>
	''' Switches the wizard to one step. Frames _Fme_0 to _Fme_8 are all hidden first, then the case
	''' for Panel shows its frame, records PannelloCorrente and sets buttons and prompt text. On an
	''' error it shows a message and leaves the form in whatever state it had reached.
	''' </summary>
	Public Sub ActivatePanel(ByVal Panel As tsEnumPannelli)
		Dim i As Short
		Dim obj As Object
		On Error GoTo ActivatePanel_Error
		For i = 0 To 8
			Me.Controls.Item("_Fme_" & CStr(i)).Visible = False
		Next i

		Select Case Panel
			Case tsEnumPannelli.tsBenvenuto
				Me.Controls.Item("_Fme_" & CStr(0)).Visible = True
				PannelloCorrente = tsEnumPannelli.tsBenvenuto
				Cmd_Indietro.Visible = False
				Cmd_Avanti.Visible = False
				Cmd_Indietro.Visible = False
				Cmd_Fine.Text = "Esci"


			Case tsEnumPannelli.tsScegliLocale
				SetLbl_Commento("Indicare il percorso della directory """ & LabelApplicazione & """ sulla macchina locale. In questa directory saranno allocate le librerie di " & LabelApplicazione & ".")
				Me.Controls.Item("_Fme_" & CStr(1)).Visible = True
				PannelloCorrente = tsEnumPannelli.tsScegliLocale
				Cmd_Indietro.Visible = True
				Cmd_Avanti.Visible = True
				Cmd_Avanti.Text = "Avanti >"
				Me.AcceptButton = Cmd_Avanti

				Cmd_Fine.Text = "Esci"
				Lbl_InCorso.Visible = False
				LBL_ModuloCorrente.Visible = False
				' per prova
				Txt_DirLocale.Text = "" & DestinationDirectory
				If InstallMode = tsEnumInstallType.tsInstallUninstall Then
					Lbl_SpazioDisponibile.Visible = False
					Lbl_SpazioDisponibileW.Visible = False
					Lbl_SpazioRichiesto.Visible = False
					Lbl_SpazioRichiestoW.Visible = False
					SetLbl_Commento("Indicare il percorso principale dell'installazione.")
				Else
					Lbl_SpazioDisponibile.Visible = True
					Lbl_SpazioDisponibileW.Visible = True
					Lbl_SpazioRichiesto.Visible = True
					Lbl_SpazioRichiestoW.Visible = True
					SetLbl_Commento("Indicare il percorso della cartella '" & LabelApplicazione & "' sulla macchina locale. In questa directory saranno allocate le librerie di " & LabelApplicazione & ".")
				End If
				Cmd_Avanti.Focus()
				' Called directly because assigning an unchanged text raises no TextChanged, and
				' the space labels must match the path shown.
				Txt_DirLocale_TextChanged(Txt_DirLocale, New System.EventArgs())
			Case tsEnumPannelli.tsScegliScript
				SetLbl_Commento("Specificare la directory che contiene gli script SQL di aggiornamento.")
				Me.Controls.Item("_Fme_" & CStr(2)).Visible = True
				PannelloCorrente = tsEnumPannelli.tsScegliScript
				Txt_ErrScript.Text = ""
				Cmd_Indietro.Visible = True
				Cmd_Avanti.Visible = True
				Cmd_Avanti.Text = "Avanti >"
				Me.AcceptButton = Cmd_Avanti
				Cmd_Fine.Text = "Esci"
				Txt_DirScript.Text = "" & ScriptDirectory
				Cmd_Avanti.Focus()
			Case tsEnumPannelli.tsConnessione
				SetLbl_Commento("Inserire i parametri per la connessione con SQL Server. Nel caso in cui si disponga di un altro motore RDBMS premere ""Avanti"" e procedere manualmente all'allinamento del database.")
				Me.Controls.Item("_Fme_" & CStr(3)).Visible = True
				PannelloCorrente = tsEnumPannelli.tsConnessione
				Cmd_Indietro.Visible = True
				Cmd_Avanti.Visible = True
				Cmd_Avanti.Text = "Avanti >"
				Cmd_Fine.Text = "Esci"
				' A COM object is created late-bound by ProgID to read the INI file, and its owner
				' name and password fill the login fields. When the read reports an error, the
				' login falls back to "sa" and the password field is left as it was.
				obj = CreateObject("FWBO_ClsStd.CLSFW_LibIni")
				obj.GetIni("LANDATIA.INI")
				If Not (obj.GetError) Then
					Txt_SaLogin.Text = obj.GetOwnerName
					Txt_SaPassword.Text = obj.GetOwnerPwd
				Else
					Txt_SaLogin.Text = "sa"
				End If
				' For server and database installs, a blank workstation is filled from the INI
				' server name or else the local computer name, and the database field is hidden;
				' other modes show the database field.
				If InstallMode = tsEnumInstallType.tsInstallServer Or InstallMode = tsEnumInstallType.tsInstallDatabase Then
					If Trim(Txt_SaWorkstation.Text) = "" Then
						If Not obj.GetError Then
							Txt_SaWorkstation.Text = obj.GetServerName
						Else
							Txt_SaWorkstation.Text = ComputerName
						End If
					End If
					Txt_Database.Visible = False
					Lbl_Database.Visible = False
				Else
					Txt_Database.Visible = True
					Lbl_Database.Visible = True
				End If
				Me.AcceptButton = Cmd_Avanti
				Cmd_Avanti.Focus()
			Case tsEnumPannelli.tsScript
				Txt_ErrScript.Visible = False
				Me.Controls.Item("_Fme_" & CStr(4)).Visible = True
				' mostro il fatto che e' visibile
				Cmd_Avanti.Text = "Avanti >"
				PannelloCorrente = tsEnumPannelli.tsScript
				Cmd_Fine.Text = "Esci"
				Cmd_Avanti.Visible = True
				SetLbl_Commento("Attendere prego, è in corso la lettura dei database...")
				DisableButtons()
				' visualizzo la macchina su cui sto effettuando la lettura
				' del database
				Lbl_DatabaseServer.Text = SaWorkstation
				System.Windows.Forms.Application.DoEvents()
				' With no compatible database found, OK on the prompt re-enables the buttons and
				' leaves the panel at once, while Cancel disables the align button before
				' continuing.
				If CaricaDatabase = 0 Then
					If MsgBox("Non è stato rilevato alcun database compatibile con " & LabelApplicazione & ". E' possibile creare un database eseguendo il ripristino da un file di backup. Premere 'OK' nel caso in cui si voglia eseguire il ripristino ora, altrimenti premere 'Annulla'.", MsgBoxStyle.Question + MsgBoxStyle.OkCancel, LabelMsgboxApplicazione) = MsgBoxResult.Ok Then
						EnableButtons()
						Exit Sub
					End If
					Cmd_AllineaDB.Enabled = False
				Else
					'almeno un database trovato
					SetLbl_Commento("Allineare i database che necessitano di aggiornamento")
					AlmenoUnDBAggiornato = False
				End If
				EnableButtons()
			Case tsEnumPannelli.tsInstallaModuli
				SetLbl_Commento("Selezione moduli " & LabelApplicazione)
				Me.Controls.Item("_Fme_" & CStr(5)).Visible = True
				PannelloCorrente = tsEnumPannelli.tsInstallaModuli
				Cmd_Indietro.Visible = True
				Cmd_Avanti.Visible = True
				Me.AcceptButton = Cmd_Avanti
				Lvw_Moduli.Enabled = False
				If InstallMode = tsEnumInstallType.tsInstallUninstall Then
					LST_RIEPILOGO.Visible = False
					Lvw_Moduli.Visible = True
					Cmd_Avanti.Text = "Rimuovi"
					SetLbl_Commento("Rimozione moduli " & LabelApplicazione)
					Lbl_InCorso.Text = ""
				Else
					Cmd_Avanti.Text = "Installa"
					SetLbl_Commento("Aggiornamento moduli " & LabelApplicazione)
					ProduciRiepilogo()
				End If
				Cmd_Fine.Text = "Esci"
				Cmd_Avanti.Focus()
				System.Windows.Forms.Application.DoEvents()
				Me.Cursor = System.Windows.Forms.Cursors.AppStarting
				' Server installs require the application folder built from strCurrentInstLocation
				' and LabelApplicazione. It becomes SourceDirectory, and the Crystal folder under
				' the same root becomes CrystalDirectoryServer for Install. When the folder is
				' missing, Avanti is disabled and no modules are loaded.
				If InstallMode = tsEnumInstallType.tsInstallServer Then
					If IO.Directory.Exists(strCurrentInstLocation & "\SolraDex Software\" & LabelApplicazione) Then
						SourceDirectory = strCurrentInstLocation & "\SolraDex Software\" & LabelApplicazione
						CrystalDirectoryServer = strCurrentInstLocation & "\Windows\Crystal"
					Else
						MsgBox("Percorso '" & strCurrentInstLocation & "\SolraDex Software\" & LabelApplicazione & "' non trovato.", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
						Me.Cursor = System.Windows.Forms.Cursors.Default
						Cmd_Avanti.Enabled = False
						Exit Sub
					End If
				End If
				Me.Cursor = System.Windows.Forms.Cursors.Default
				' Modules are loaded last, after the cursor reset, and only when the mode is not
				' server or the server folder check passed.
				CaricaModuli(Engine.GetModuli())
			Case tsEnumPannelli.tsRequisitiMinimiInstallazione
				PannelloCorrente = tsEnumPannelli.tsRequisitiMinimiInstallazione
				Me.Controls.Item("_Fme_" & CStr(8)).Visible = True
				_Lbl_Install_10.Visible = True
				' Back and Next are shown either way, so the user may continue after a warning;
				' only the label text and prompt differ.
				If VerificaRequisitiMinimiInstallazione() Then
					Cmd_Indietro.Visible = True
					Cmd_Avanti.Visible = True
					Cmd_Fine.Enabled = True
					Cmd_Fine.Visible = True
					_Lbl_Install_10.Text = "Verifica requisiti minimi"
				Else
					If JALVOTRO_SPRINT Then
					Else
						SetLbl_Commento("Verifica requisiti minimi d'installazione di Jalvotro Enterprise")
					End If
					_Lbl_Install_10.Visible = True
					_Lbl_Install_10.Text = "La verifica dei requisiti d'installazione evidenzia situazioni potenzialmente dannose per il processo d'installazione/aggiornamento"
					Cmd_Indietro.Visible = True
					Cmd_Avanti.Visible = True
				End If
			Case tsEnumPannelli.tsFine
				SetLbl_Commento("Installazione completata. Premere Fine per terminare.")
				PannelloCorrente = tsEnumPannelli.tsFine
				Me.Controls.Item("_Fme_" & CStr(6)).Visible = True
				Me.AcceptButton = Cmd_Fine
				' ErroriInstallazione, set by Install when pending files remain, picks the message
				' and whether the error log box is shown.
				If ErroriInstallazione Then
					SetLbl_Commento("Si sono verificati errori nel corso dell'installazione. Premere fine per terminare.")
					Txt_ErroriInst.Visible = True
				Else
					SetLbl_Commento("Aggiornamento completato con successo. Premere fine per terminare.")
					Txt_ErroriInst.Visible = False
				End If
				Cmd_Indietro.Visible = False
				Cmd_Avanti.Visible = False
				Cmd_Fine.Text = "Fine"
				Cmd_Fine.Enabled = True
				Cmd_Fine.Visible = True
				' The shortcut option is cleared and hidden on the final panel.
				Chk_Shortcut.CheckState = System.Windows.Forms.CheckState.Unchecked
				Chk_Shortcut.Visible = False
				Cmd_Fine.Focus()
		End Select
		Exit Sub
ActivatePanel_Error:
		MsgBox("Errore: " & Err.Description, MsgBoxStyle.OkOnly)
		' The error state is reset after the message and the sub returns normally to its caller.
		Err.Clear()
	End Sub
End Class
