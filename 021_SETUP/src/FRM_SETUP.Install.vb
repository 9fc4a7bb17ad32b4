' Runs the install and uninstall passes of the setup form and handles its option, toggle and
' text-box events. Install and Uninstall walk the checked rows of Lvw_Moduli, map each row to an
' entry of Moduli through the number in its name, and hand that module's folder to Engine, while
' labels, the progress bar and the cursor show progress. Install also re-encrypts stored owner
' passwords in two INI files, reports leftover pending-overwrite files, upgrades CRUFL from
' CrystalDirectoryServer and creates shared folders. When VERSIONEAPP is set a marker file under
' FRAMEWORK\EXE exists while Install runs, and both the normal end and the error handler delete
' it. Option Compare Text makes the = and InStr string comparisons here case-insensitive.
Option Compare Text

Imports SETUP.MDL_SETUP
Imports System.Runtime.InteropServices
Imports System.Runtime.CompilerServices
Imports System.IO
Imports System.ComponentModel
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.Threading
Imports System.Data.Common
Imports System.Data.SqlClient

Partial Friend Class FRM_SETUP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Upgrades every checked module, then the user file, CRUFL and common folders, and registers
    ''' the application. Errors outside the user-file step jump to gestione_errore, which removes
    ''' the marker, hides the progress bar, sets ErroriInstallazione and shows the error.
    ''' </summary>
    Private Sub Install(ByRef Moduli() As MDL_APIDEC.Modulo)

Dim Item As ListViewItem
On Error GoTo gestione_errore
Dim listaPending As New List(Of String)
' Resets the stop flag and both overwrite flags before any module is processed, so values left by
' an earlier run are not reused.
Engine.StopExecution = False
Bar_Progress.Visible = True
SovrascriviTutti = False
NonSovrascrivereNulla = False
Cursor = Cursors.AppStarting
Application.DoEvents()
Lvw_Moduli.SmallImageList = ImageList2
Lvw_Moduli.StateImageList = ImageList2

For Counter As Integer = 0 To Lvw_Moduli.Columns.Count - 1
    Lvw_Moduli.Columns(Counter).Width = 200
Next
'inizio aggiornamento
If Not Engine.CheckIonicZip Then
    Err.Raise(100, , "Libreria Ionic.Zip.dll non trovata")
End If

Dim sw As FileStream

' The marker exists only while Install runs; both exit paths below delete it.
If VERSIONEAPP Then
    sw = File.Create(DestinationDirectory & "\FRAMEWORK\EXE\setupincorso")
    sw.Close()
    sw = Nothing
End If


Dim sKey As String
'GESTIONE UPGRADE INI
listaPending.Clear()
' A stored Owner_pwd that does not begin with BLOCK_KEY_OLD is passed through EncryptData and
' written back; an empty or blank value and a value already starting with BLOCK_KEY_OLD are left
' as they are.
If File.Exists(DestinationDirectory & "\FRAMEWORK\EXE\landatia.ini") Then
    sKey = ReadIniValue(DestinationDirectory & "\FRAMEWORK\EXE\landatia.ini", "Database", "Owner_pwd", False)
    If Not String.IsNullOrWhiteSpace(sKey) Then

        If sKey.IndexOf(BLOCK_KEY_OLD) = 0 Then
            'l'ini è già aggiornato
        Else
            WriteIniValue(DestinationDirectory & "\FRAMEWORK\EXE\landatia.ini", "Database", "Owner_pwd", EncryptData(sKey, "<ENCRYPTION_KEY>"))
        End If
    End If
End If
' Same conversion for hypermedia.ini, whose password sits under the LoginInfo section rather than
' Database.
If File.Exists(DestinationDirectory & "\HYPERMEDIA\EXE\hypermedia.ini") Then
    sKey = ReadIniValue(DestinationDirectory & "\HYPERMEDIA\EXE\hypermedia.ini", "LoginInfo", "Owner_pwd", False)
    If Not String.IsNullOrWhiteSpace(sKey) Then
        If sKey.IndexOf(BLOCK_KEY_OLD) = 0 Then
            'l'ini è già aggiornato
        Else
            WriteIniValue(DestinationDirectory & "\HYPERMEDIA\EXE\hypermedia.ini", "LoginInfo", "Owner_pwd", EncryptData(sKey, "<ENCRYPTION_KEY>"))
        End If
    End If
End If
Dim i As Short

For i = 0 To Lvw_Moduli.Items.Count - 1


    Item = Lvw_Moduli.Items(i)
    If Item.Checked Then


        Item.EnsureVisible()

        Item.Font = New Font(Item.Font, FontStyle.Bold)
        Lbl_InCorso.Visible = True
        LBL_ModuloCorrente.Visible = True
        Bar_Progress.Value = 0
        ' The item name minus its first character is the 1-based module number: for a name whose
        ' tail is "3", Mid gives "3" and 3 - 1 selects Moduli(2).
        Lbl_InCorso.Text = "Aggiornamento " & Moduli(Mid(Item.Name, 2) - 1).Label & " in corso ..."
        LBL_ModuloCorrente.Text = "Aggiornamento " & Moduli(Mid(Item.Name, 2) - 1).Label & " in corso ..."
        Application.DoEvents()
        ' Blocks until Engine finishes the module folder; the DoEvents just before lets the bold
        ' row and the labels repaint first.
        Engine.UpgradeModulo(Moduli(Mid(Item.Name, 2) - 1).Cartella1)
        Item.Font = New Font(Item.Font, FontStyle.Regular)
        Item.ImageIndex = 0

            ' Collects every *.PendingOverwrite file under the module folder and its subfolders
            ' after its upgrade; they are checked only after all modules are done.
            Dim listaPendingDaFare() As String = Directory.GetFiles(DestinationDirectory & "\" & Moduli(Mid(Item.Name, 2) - 1).Cartella1, "*" & ".PendingOverwrite", SearchOption.AllDirectories)
            For Each Pending In listaPendingDaFare
                listaPending.Add(Pending)
            Next
    End If
Next
' From here an error in the user-file upgrade jumps to salta_userfile, so a failure there skips
' only that step instead of aborting the install.
On Error GoTo salta_userfile
If Authomatic Then
    Lbl_InCorso.Visible = True
    LBL_ModuloCorrente.Visible = True
    Bar_Progress.Value = 0
    Lbl_InCorso.Text = "Aggiornamento USER FILE in corso ..."
    Application.DoEvents()
    Engine.UpgradeModulo("USERFILE")
End If

salta_userfile:
' GoTo -1 clears the error that may have brought control here; without it the handler set on the
' next line would not trap later errors.
On Error GoTo -1
On Error GoTo gestione_errore
If listaPending.Count > 0 Then

    ' The one-second pause comes before the existence check; any pending file still on disk
    ' afterwards is reported.
    Thread.Sleep(1000)

    For Each p In listaPending
        If File.Exists(p) Then

            ' The report shows the path relative to the install root without the suffix:
            ' "<root>\MOD\a.dll.PendingOverwrite" is listed as "\MOD\a.dll".
            Txt_ErroriInst.Text = Txt_ErroriInst.Text + p.Replace(".PendingOverwrite", "").Replace(DestinationDirectory, "") & " pending presente, installazione corrotta" & vbCrLf
            ErroriInstallazione = True
        End If


    Next
End If


Bar_Progress.Value = 0

OnExecution = True
Lbl_InCorso.Text = "Aggiornamento CRUFL in corso..."
Bar_Progress.Value = 0
Application.DoEvents()
OnExecution = True
' CrystalDirectoryServer holds whatever was last typed in Txt_DirCrystal; OnExecution stays True
' only for the duration of this call.
Engine.UpgradeCRUFL(New DirectoryInfo(CrystalDirectoryServer))
OnExecution = False
Lbl_InCorso.Text = "Creazione cartelle comuni"
Application.DoEvents()

' These folders are created after all module upgrades on every install run.
CreatePath(DestinationDirectory & "\Temp")
CreatePath(DestinationDirectory & "\Userfile\Exe")
CreatePath(DestinationDirectory & "\Userfile\Rpt")
CreatePath(DestinationDirectory & "\Userfile\Temp")
CreatePath(DestinationDirectory & "\Userfile\WorkFiles")
CreatePath(DestinationDirectory & "\Risorse\XMLTables")
CreatePath(DestinationDirectory & "\Risorse\WordApp")
CreatePath(DestinationDirectory & "\Risorse\Immagini")

' Registration and the install counter update run only when nothing above raised an error, because
' any error leaves the method through gestione_errore first.
RegisterApplication()
Engine.AggiornaProgressivoInstallazione()
Bar_Progress.Value = 0
Bar_Progress.Visible = False
Lbl_InCorso.Visible = False
LBL_ModuloCorrente.Visible = False

Cursor = Cursors.Default
Application.DoEvents()

If File.Exists(DestinationDirectory & "\FRAMEWORK\EXE\setupincorso") Then

    File.Delete(DestinationDirectory & "\FRAMEWORK\EXE\setupincorso")

End If
    Exit Sub
' Reached for any error outside the user-file step; later steps such as RegisterApplication and
' AggiornaProgressivoInstallazione are skipped.
gestione_errore:
        If File.Exists(DestinationDirectory & "\FRAMEWORK\EXE\setupincorso") Then

            File.Delete(DestinationDirectory & "\FRAMEWORK\EXE\setupincorso")

        End If
            Bar_Progress.Value = 0
            Bar_Progress.Visible = False
Cursor = Cursors.Default
ErroriInstallazione = True
ShowError(Err, "Install")

    End Sub

''' <summary>
''' Removes each checked module through Engine, then CRUFL, using the same row-to-Moduli mapping as
''' Install. Unlike Install it does not set ErroriInstallazione on failure.
''' </summary>
Private Sub Uninstall(ByRef Moduli() As MDL_APIDEC.Modulo)

On Error GoTo gestione_errore
Engine.StopExecution = False
Lbl_InCorso.Visible = True
LBL_ModuloCorrente.Visible = True
Bar_Progress.Visible = True
Cursor = Cursors.AppStarting

On Error GoTo gestione_errore
Engine.StopExecution = False
Bar_Progress.Value = 0
Bar_Progress.Visible = True
SovrascriviTutti = False
NonSovrascrivereNulla = False
Cursor = Cursors.AppStarting
Lbl_InCorso.Text = "Eliminazione moduli in corso..."


Lvw_Moduli.SmallImageList = ImageList2
Lvw_Moduli.StateImageList = ImageList2
For Counter As Integer = 0 To Lvw_Moduli.Columns.Count - 1
    Lvw_Moduli.Columns(Counter).Width = 200
Next
Dim Item As ListViewItem
Dim i As Short

For i = 0 To Lvw_Moduli.Items.Count - 1

    Item = Lvw_Moduli.Items(i)
    If Item.Checked Then

        Item.EnsureVisible()

        Item.Font = New Font(Item.Font, FontStyle.Bold)
        Application.DoEvents()
        ' Item.Name drops its first character and subtracts 1 to index Moduli, as in Install.
        Engine.UninstallModulo(Moduli(Mid(Item.Name, 2) - 1).Cartella1)
        Item.Font = New Font(Item.Font, FontStyle.Regular)
        Item.ImageIndex = 0
    End If
Next

' Runs once after the module loop, whether or not any row was checked.
Engine.UninstallCRUFL()

Bar_Progress.Value = 0
Bar_Progress.Visible = False
Lbl_InCorso.Visible = False
LBL_ModuloCorrente.Visible = False

Cursor = Cursors.Default
Application.DoEvents()

' Deletes the marker whenever it is present, even though Uninstall never creates it.
If File.Exists(DestinationDirectory & "\FRAMEWORK\EXE\setupincorso") Then

    File.Delete(DestinationDirectory & "\FRAMEWORK\EXE\setupincorso")

End If

    Exit Sub
gestione_errore:
        If File.Exists(DestinationDirectory & "\FRAMEWORK\EXE\setupincorso") Then

            File.Delete(DestinationDirectory & "\FRAMEWORK\EXE\setupincorso")

        End If

        Cursor = Cursors.Default
ShowError(Err, "RemoveInstallation")


    End Sub

''' <summary>
''' Shows the shell folder picker and returns the chosen file-system path, an empty string when no
''' path can be obtained, or Nothing after an error reported by message box.
''' </summary>
Public Function BrowseFolder(ByRef hwnd As Integer, ByRef DialogTitle As String) As String

        Dim Browse_for_folder As BROWSEINFO
        Dim itemID As Integer
        Dim selectedPath As String
        Dim itemIDList As Integer

        On Error GoTo gestione_errore


        With Browse_for_folder
            .hOwner = hwnd
            .lpszTitle = DialogTitle
            .ulFlags = BIF_RETURNONLYFSDIRS
            .pszDisplayName = "Directory"
            ' SHBrowseForFolder returns an item ID list pointer held as an Integer; it is 0 when
            ' the user cancels.
            itemID = SHBrowseForFolder(Browse_for_folder)

        End With
        ' The API writes a null-terminated path into this 512-character buffer.
        selectedPath = Space(512)
        itemIDList = SHGetPathFromIDList(itemID, selectedPath)
        ' The item ID list is freed right after the path is read and is not used again.
        Marshal.FreeCoTaskMem(New IntPtr(itemID))
        If (itemIDList) Then
            Dim Pos As Short
            ' The path ends at the first null: a buffer holding "C:\Data" then Chr(0) gives Pos 8,
            ' and Left keeps 7 characters.
            Pos = InStr(selectedPath, Chr(0))
            BrowseFolder = MDL_SETUP.Left(selectedPath, Pos - 1)
        Else
            BrowseFolder = ""
        End If

        Exit Function
gestione_errore:
        MsgBox("Errore: " & Err.Number & " " & Err.Description, MsgBoxStyle.Critical, "Errore")
        Exit Function

    End Function

''' <summary>
''' The install-type index is taken from the label's name, so each handled label maps to one Select
''' case; the chosen mode is stored in InstallMode before the next panel is shown.
''' </summary>
Private Sub Lbl_Install_Click(ByVal Sender As Object, ByVal eventArgs As EventArgs) Handles _Lbl_Install_13.Click, _Lbl_Install_5.Click, _Lbl_Install_3.Click, _Lbl_Install_1.Click, _Lbl_Install_0.Click, _Lbl_Install_4.Click
        Dim Index As Short
        Dim Button As Label
        Button = Sender


        ' Splitting "_Lbl_Install_13" on "_" gives "", "Lbl", "Install", "13", so element 3 yields
        ' Index 13.
        Index = CShort(Button.Name.Split("_"c)(3))


        Select Case Index
            Case 0
                InstallMode = tsEnumInstallType.tsInstallServer
                If JALVOTRO_SPRINT Then
                    ActivatePanel(tsEnumPannelli.tsScegliLocale)
                Else
                    ActivatePanel(tsEnumPannelli.tsScegliLocale)
                End If
            Case 1
                InstallMode = tsEnumInstallType.tsInstallClient
                ActivatePanel(tsEnumPannelli.tsScegliLocale)
            Case 2
                ' The database mode and its connection panel are reached only when the user
                ' answers Yes.
                Dim res As MsgBoxResult = MsgBox("ATTENZIONE: " & vbCrLf &
                                                  "L'utilizzo di questa opzione deve essere fatto solo in caso di manutenzione STRAORDINARIA." & vbCrLf &
                                                  "Il processo di aggiornamento sarà automaticamente eseguito all'avvio del prodotto." & vbCrLf &
                                                  "Consultare il documento di installazione." & vbCrLf &
                                                  "Si desidera proseguire (sconsigliato)?" _
                    , MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "Avviso importante")
                If res = MsgBoxResult.Yes Then
                    InstallMode = tsEnumInstallType.tsInstallDatabase
                    ActivatePanel(tsEnumPannelli.tsConnessione)
                End If

            Case 3
                InstallMode = tsEnumInstallType.tsInstallUninstall
                ActivatePanel(tsEnumPannelli.tsScegliLocale)
            Case 4
            Case 5
                SelectedSqlVersion = sqlVersion.sql2008R2
                InstallMode = tsEnumInstallType.tsInstallMSDEOnly
                ActivatePanel(tsEnumPannelli.tsInstallaMSDE)
                SetLbl_Commento("Per proseguire con l'installazione sono necessari i seguenti requisiti:  " & vbCrLf & " -  .Net Framework 3.5" & vbCrLf & " -  Windows Powershell" & vbCrLf & " -  Windows Installer 4.5")

            Case 8
                SelectedSqlVersion = sqlVersion.sql2005
                ' On a 64-bit system OK leaves without changing the mode; Cancel goes on to the
                ' MSDE panel.
                If Is64bit Then
                    If MsgBox("ATTENZIONE: non è possibile installare MSSQL 2005 su sistemi a 64 bit ", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, LabelMsgboxApplicazione) = MsgBoxResult.Ok Then
                        Exit Sub
                    End If
                End If

                InstallMode = tsEnumInstallType.tsInstallMSDEOnly
                ActivatePanel(tsEnumPannelli.tsInstallaMSDE)
                SetLbl_Commento("Indicare il percorso della directory di installazione di Microsoft SQL 2005")
            Case 13
                     SelectedSqlVersion = sqlVersion.sql2014

                    InstallMode = tsEnumInstallType.tsInstallMSDEOnly
                    ActivatePanel(tsEnumPannelli.tsInstallaMSDE)
                    SetLbl_Commento("Per proseguire con l'installazione sono necessari i seguenti requisiti:  " & vbCrLf & " -  .Net Framework 3.5" & vbCrLf & " -  Windows Powershell" & vbCrLf & " -  Windows Installer 4.5")

        End Select
    End Sub

''' <summary>
''' Handles both radio buttons of the group; only the one that became checked changes the button
''' text.
''' </summary>
Private Sub OPT_INDDATABASE_CheckedChanged(ByVal sender As Object, ByVal eventArgs As EventArgs) Handles _OPT_INDDATABASE_0.CheckedChanged, _OPT_INDDATABASE_1.CheckedChanged
        Dim opp As RadioButton
        opp = sender


        ' CheckedChanged also fires on the button being unchecked, so acting only on the checked
        ' one keeps the text from being overwritten.
        If sender.Checked Then
            If opp.Name = "_OPT_INDDATABASE_0" Then
                Cmd_Avanti.Text = "Ripristina"
                ' Selects up to the first 100 characters of the text box and focuses it so a new
                ' value replaces the old one when typed.
                TXT_DBVUOTO.SelectionStart = 0
                TXT_DBVUOTO.SelectionLength = 100
                TXT_DBVUOTO.Focus()
            Else
                Cmd_Avanti.Text = "Avanti >"
            End If

        End If

    End Sub

''' <summary>
''' Hides all five report lists and sets every toggle picture to image 3, the icon the click
''' handlers use for a closed list.
''' </summary>
Private Sub CloseAllReport()
    List1.Visible = False
    List2.Visible = False
    List3.Visible = False
    List4.Visible = False
    List5Sistema.Visible = False
    picListSistema.Image = ImageList1.Images.Item(3)
    picList.Image = ImageList1.Images.Item(3)
    picLstComp.Image = ImageList1.Images.Item(3)
    picListPath.Image = ImageList1.Images.Item(3)
    picListUser.Image = ImageList1.Images.Item(3)

End Sub

''' <summary>
''' Each toggle works as an accordion: it hides the other lists, resets their icons to image 3, then
''' flips its own list, showing image 4 when the list is open.
''' </summary>
Private Sub picList_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles picList.Click
        List2.Visible = False
        List3.Visible = False
        List4.Visible = False
        List5Sistema.Visible = False
        picListSistema.Image = ImageList1.Images.Item(3)
        picLstComp.Image = ImageList1.Images.Item(3)
        picListPath.Image = ImageList1.Images.Item(3)
        picListUser.Image = ImageList1.Images.Item(3)
        If List1.Visible = True Then
            List1.Visible = False
            picList.Image = ImageList1.Images.Item(3)
        Else
            List1.Visible = True
            picList.Image = ImageList1.Images.Item(4)
        End If


    End Sub
    Private Sub picListUser_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles picListUser.Click
        List1.Visible = False
        List2.Visible = False
        List3.Visible = False
        List5Sistema.Visible = False
        picListSistema.Image = ImageList1.Images.Item(3)
        picList.Image = ImageList1.Images.Item(3)
        picLstComp.Image = ImageList1.Images.Item(3)
        picListPath.Image = ImageList1.Images.Item(3)
        If List4.Visible = True Then
            List4.Visible = False
            picListUser.Image = ImageList1.Images.Item(3)
        Else
            List4.Visible = True
            picListUser.Image = ImageList1.Images.Item(4)
        End If


    End Sub
    Private Sub picLstComp_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles picLstComp.Click
        List1.Visible = False
        List3.Visible = False
        List4.Visible = False
        List5Sistema.Visible = False
        picListSistema.Image = ImageList1.Images.Item(3)
        picList.Image = ImageList1.Images.Item(3)

        picListPath.Image = ImageList1.Images.Item(3)
        picListUser.Image = ImageList1.Images.Item(3)
        If List2.Visible = True Then
            List2.Visible = False
            picLstComp.Image = ImageList1.Images.Item(3)
        Else
            List2.Visible = True
            picLstComp.Image = ImageList1.Images.Item(4)
        End If
    End Sub
    Private Sub picListPath_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles picListPath.Click
        List1.Visible = False
        List2.Visible = False

        List4.Visible = False
        List5Sistema.Visible = False
        picListSistema.Image = ImageList1.Images.Item(3)
        picList.Image = ImageList1.Images.Item(3)
        picLstComp.Image = ImageList1.Images.Item(3)
        picListUser.Image = ImageList1.Images.Item(3)
        If List3.Visible = True Then
            List3.Visible = False
            picListPath.Image = ImageList1.Images.Item(3)
        Else
            List3.Visible = True
            picListPath.Image = ImageList1.Images.Item(4)
        End If
    End Sub

    ''' <summary>
    ''' Derives the restore names from the database name: "Ditta" gives logical names "Ditta_Data"
    ''' and "Ditta_Log" and files "Ditta.mdf" and "Ditta_log.ldf" under SQLServerDataPath.
    ''' </summary>
    Private Sub Txt_DatabaseName_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Txt_DatabaseName2.TextChanged


        ' Errors are ignored so one failed assignment does not stop the remaining fields from
        ' updating.
        On Error Resume Next

        Txt_BackupDataLogicalFile2.Text = Trim(Txt_DatabaseName2.Text) & "_Data"
        Txt_BackupLogLogicalFile2.Text = Trim(Txt_DatabaseName2.Text) & "_Log"
        Txt_BackupDataPhysicalFile2.Text = SQLServerDataPath & "\" & Trim(Txt_DatabaseName2.Text) & ".mdf"
        Txt_BackupLogPhysicalFile2.Text = SQLServerDataPath & "\" & Trim(Txt_DatabaseName2.Text) & "_log.ldf"


    End Sub

    ''' <summary>
    ''' Install later passes this value to Engine.UpgradeCRUFL.
    ''' </summary>
    Private Sub Txt_DirCrystal_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Txt_DirCrystal.TextChanged

        CrystalDirectoryServer = Txt_DirCrystal.Text
    End Sub

    Private Sub Txt_DirLocale_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Txt_DirLocale.TextChanged
        Dim DI As System.IO.DriveInfo
        ' An incomplete or invalid path while typing raises errors that are ignored here. The
        ' remaining statements still run, so a drive that cannot be read shows 0 KB available.
        On Error Resume Next
        ' In uninstall mode the space labels are left unchanged.
        If InstallMode <> tsEnumInstallType.tsInstallUninstall Then
            ' GetPathRoot reduces the typed folder to its drive root, so "D:\Programs" is measured
            ' through "D:\".
            DI = My.Computer.FileSystem.GetDriveInfo(System.IO.Path.GetPathRoot(Trim(Txt_DirLocale.Text)))

            ' The required size is in bytes and is divided by 1024 below: 891289600 bytes becomes
            ' 870400 KB.
            If JALVOTRO_SPRINT Then
                RequiredSpace = 711289600
            Else
                RequiredSpace = 891289600
            End If


            AvailableSpace = 0
            AvailableSpace = DI.AvailableFreeSpace

            ' trasformo in KB i valori restituiti

            RequiredSpace = RequiredSpace / 1024
            AvailableSpace = AvailableSpace / 1024


            ' The format inserts group separators, so 870400 is shown as "870,400 KB" with the
            ' current culture's separator.
            Lbl_SpazioDisponibile.Text = AvailableSpace.ToString("###,###,##0") & " KB"
            Lbl_SpazioRichiesto.Text = RequiredSpace.ToString("###,###,##0") & " KB"
        End If
    End Sub
End Class
