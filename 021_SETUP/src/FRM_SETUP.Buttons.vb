' Form event handlers for a setup wizard: they count the databases on the server, fill the module
' list, switch the install mode and the active panel, and store folders the user picks in shared
' directory variables and text boxes. Each handler acts straight on form controls and module-level
' state. Most handlers route failures through ShowError with their own name. Option Compare Text
' makes every string comparison with = and <> in the file case-insensitive.
Option Compare Text

Imports System.Data.SqlClient

Partial Friend Class FRM_SETUP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that handler methods can attach to these controls through Handles
    ''' clauses.
    ''' </summary>
    Public WithEvents Tab_Backup As System.Windows.Forms.TabControl
    Public WithEvents List5Sistema As System.Windows.Forms.ListView
    Public WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Public WithEvents picSistema As System.Windows.Forms.PictureBox
    Public WithEvents picListSistema As System.Windows.Forms.PictureBox
    Public WithEvents _Lbl_install_Sistema As System.Windows.Forms.Label

    ' ********************************
    ' EVENTI
    ' ********************************

    Private Function CaricaDatabase() As Short
        Dim Rs As SqlDataReader
        Dim Conta As Short
        Dim strSql As String
        Dim objCmd As SqlCommand

        ' The result starts at zero, so the function returns 0 when the connection cannot be
        ' opened.
        Conta = 0
        If OpenConnection(False, "") = False Then

        Else
            ' sp_databases lists every database on the server, system ones included, so the loop
            ' below filters them.
            strSql = "EXEC sp_databases"
            objCmd = New SqlCommand(strSql, Gcon_Connect)
            Rs = objCmd.ExecuteReader
            Do While Rs.Read
                ' Under Option Compare Text, "MASTER" or "TempDB" are excluded just like their
                ' lowercase forms.
                If Rs("DATABASE_NAME").ToString <> "master" _
                   And Rs("DATABASE_NAME").ToString <> "model" _
                   And Rs("DATABASE_NAME").ToString <> "msdb" _
                   And Rs("DATABASE_NAME").ToString <> "tempdb" Then
                    ' Only a non-system database that also passes IsTMSdatabase is counted; with
                    ' master, msdb and two matching user databases the result is 2.
                    If IsTMSdatabase(Rs("DATABASE_NAME").ToString) Then
                        Conta += 1
                    End If
                End If
            Loop

            CaricaDatabase = Conta
            objCmd = Nothing
            ' The reader is closed before CloseConnection, so the shared connection is no longer
            ' busy with an open reader when it is released.
            Rs.Close()
            Rs = Nothing
            CloseConnection()
        End If
    End Function

    Private Sub CaricaModuli(ByRef Moduli() As Modulo)
        ' Resume Next lets the loop keep adding the remaining modules if one item fails to load.
        On Error Resume Next

        Dim i As Short
        Dim objItem As ListViewItem

        ' A Nothing array is mapped to -1, so UBound is never called on it; an empty array also
        ' gives -1. Either case shows the missing-file message.
        Select Case If(Moduli Is Nothing, -1, UBound(Moduli))
            Case Is < 0
                MsgBox("Moduli non caricati, verificare la presenza del file " & My.Application.Info.DirectoryPath & "\Moduli.csv", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
                ' Without loaded modules the wizard cannot advance.
                Cmd_Avanti.Enabled = False
            Case Else
                For i = 0 To UBound(Moduli)
                    objItem = Lvw_Moduli.Items.Add(Moduli(i).Chiave, Moduli(i).Label, "")
                    ' Every module starts out selected, so the user only needs to untick the
                    ' unwanted ones.
                    objItem.Checked = True
                Next
                Err.Clear()
        End Select

    End Sub

    ' ********************************
    ' GESTIONI EVENTI CONTROLLI
    ' ********************************

    Private Sub CHK_BLANKPWD_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_BLANKPWD.CheckStateChanged
        On Error GoTo ErrorHandler

        ' Unticked means a password is required: both password fields are re-enabled and the
        ' cursor moves to the first one.
        If CHK_BLANKPWD.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            _TXT_MSDEPWD_0.Enabled = True
            _TXT_MSDEPWD_1.Enabled = True
            _TXT_MSDEPWD_0.Focus()
        Else
            ' Ticked clears both fields before disabling them, so any text typed earlier is not
            ' kept.
            _TXT_MSDEPWD_0.Text = ""
            _TXT_MSDEPWD_1.Text = ""
            _TXT_MSDEPWD_0.Enabled = False
            _TXT_MSDEPWD_1.Enabled = False
        End If

        Exit Sub

ErrorHandler:
        ShowError(Err, "CHK_BLANKPWD_Click")
    End Sub

    Private Sub CHK_MSDEDEFAULT_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_MSDEDEFAULT.CheckStateChanged
        ' The default option shows MSDEdirectory, or an empty string when it is Nothing, and locks
        ' the field and the browse button so it cannot be edited.
        If CHK_MSDEDEFAULT.CheckState = System.Windows.Forms.CheckState.Checked Then
            Txt_DirMSDE.Enabled = False
            Cmd_SfogliaMSDE.Enabled = False
            Txt_DirMSDE.Text = If(MSDEdirectory, "")
        Else
            Txt_DirMSDE.Enabled = True
            Cmd_SfogliaMSDE.Enabled = True
        End If
    End Sub


    Private Sub CMD_ADVRESTORE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMD_ADVRESTORE.Click

        ActivatePanel(tsEnumPannelli.tsRestore)

    End Sub

    ' ********************************
    ' AZIONI SULLA TOOLBAR / CONTROLLI DI INSTALAZIONE DI SQLSERVER/MSDE
    ' ********************************
    Private Sub Cmd_Install_Click(ByRef Index As Short)

        ' Only the Database choice goes straight to the connection panel. Server, workstation and
        ' uninstall all go to the local-folder panel. Any other index changes nothing.
        Select Case Index
            Case 0  'SERVER, CLIENT, DATABASE, UNINSTALL - Server
                InstallMode = tsEnumInstallType.tsInstallServer
                ActivatePanel(tsEnumPannelli.tsScegliLocale)
            Case 1  'SERVER, CLIENT, DATABASE, UNINSTALL - WorkStation
                InstallMode = tsEnumInstallType.tsInstallClient
                ActivatePanel(tsEnumPannelli.tsScegliLocale)
            Case 2  'SERVER, CLIENT, DATABASE, UNINSTALL - Database
                InstallMode = tsEnumInstallType.tsInstallDatabase
                ActivatePanel(tsEnumPannelli.tsConnessione)
            Case 3  'SERVER, CLIENT, DATABASE, UNINSTALL - Uninstall
                InstallMode = tsEnumInstallType.tsInstallUninstall
                ActivatePanel(tsEnumPannelli.tsScegliLocale)
        End Select

    End Sub

    Private Sub Cmd_Nascondi_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Nascondi.Click


        ' Resume Next lets the remaining reset steps run even if one of them fails.
        On Error Resume Next
        Tab_Script.Visible = False
        Txt_ErrScript.Text = ""
        ' The script tab is hidden and reset to its first page, so the next time it is shown it
        ' starts there with an empty error box.
        Tab_Script.SelectedIndex = 0
        SetLbl_Commento("Allineare i database che necessitano di aggiornamento")

    End Sub

    Private Sub Cmd_Ripristino_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Ripristino.Click

        On Error Resume Next
        ActivatePanel(tsEnumPannelli.tsRestore)

    End Sub

    Private Sub Cmd_SfogliaBackup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_SfogliaBackup2.Click
        On Error GoTo ErrorHandler

        ' The dialog opens in the folder typed in the box, trimmed of spaces.
        CmnDlgOpen.InitialDirectory = Trim(Txt_BackupPath2.Text)
        CmnDlgOpen.ShowDialog()

        ' The box is updated only when the dialog reports a non-empty file name.
        If CmnDlgOpen.FileName <> "" Then
            Txt_BackupPath2.Text = CmnDlgOpen.FileName
        End If

        Exit Sub

ErrorHandler:
        ShowError(Err, "Cmd_SfogliaBackup_Click")
    End Sub

    Private Sub Cmd_SfogliaClient_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_SfogliaClient.Click

        Dim lFolder As String

        On Error GoTo ErrorHandler

        lFolder = BrowseFolder(Me.Handle.ToInt32, "Selezionare la directory")

        If lFolder <> "" Then
            ' A trailing backslash is added only when missing, so "C:\Prog" and "C:\Prog\" both
            ' give "C:\Prog\" followed by the fixed vendor folder and LabelApplicazione. The
            ' result is stored in DestinationDirectory and shown in the box.
            DestinationDirectory = lFolder & IIf(lFolder.Substring(lFolder.Length - 1) = "\", "", "\") & "SolraDex Software\" & LabelApplicazione
            Txt_DirLocale.Text = DestinationDirectory
        End If

        Exit Sub

ErrorHandler:
        ShowError(Err, "Cmd_SfogliaClient_Click")
    End Sub

    Private Sub Cmd_SfogliaCrystal_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_SfogliaCrystal.Click

        Dim lFolder As String

        On Error GoTo ErrorHandler

        lFolder = BrowseFolder(Me.Handle.ToInt32, "Selezionare la directory")

        ' The chosen folder is stored both in CrystalDirectoryServer and in the visible text box,
        ' keeping the two in step.
        If Not IsNothing(lFolder) Then
            CrystalDirectoryServer = lFolder
            Txt_DirCrystal.Text = lFolder
        End If
        Exit Sub

ErrorHandler:
        ShowError(Err, "Cmd_SfogliaCrystal_Click")
    End Sub

    Private Sub Cmd_SfogliaDataPath_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_SfogliaDataPath2.Click
        On Error GoTo ErrorHandler

        Dim lFolder As String

        lFolder = BrowseFolder(Me.Handle.ToInt32, "Selezionare la directory")

        If Not IsNothing(lFolder) Then
            ' The data file path is built from the chosen folder and the trimmed database name:
            ' folder "D:\Data" with name " Shop " gives "D:\Data\Shop.mdf".
            Txt_BackupDataPhysicalFile2.Text = lFolder & "\" & Trim(Txt_DatabaseName2.Text) & ".mdf"
        End If

        Exit Sub

ErrorHandler:
        ShowError(Err, "Cmd_SfogliaDataPath_Click")
    End Sub

    Private Sub Cmd_SfogliaLogPath_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_SfogliaLogPath2.Click
        On Error GoTo ErrorHandler
        Dim lFolder As String

        lFolder = BrowseFolder(Me.Handle.ToInt32, "Selezionare la directory")
        If Not IsNothing(lFolder) Then
            ' Same pattern as the data file, with the "_log.ldf" suffix: "D:\Data" and "Shop" give
            ' "D:\Data\Shop_log.ldf".
            Txt_BackupLogPhysicalFile2.Text = lFolder & "\" & Trim(Txt_DatabaseName2.Text) & "_log.ldf"
        End If

        Exit Sub

ErrorHandler:
        ShowError(Err, "Cmd_SfogliaLogPath_Click")
    End Sub


    Private Sub Cmd_SfogliaScript_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_SfogliaScript.Click
        On Error GoTo ErrorHandler
        Dim lFolder As String

        lFolder = BrowseFolder(Me.Handle.ToInt32, "Selezionare la directory")

        If Not IsNothing(lFolder) Then
            ' ScriptDirectory and the text box receive the same folder, so later steps read the
            ' value the user sees.
            ScriptDirectory = lFolder
            Txt_DirScript.Text = lFolder
        End If

        Exit Sub
ErrorHandler:
        ShowError(Err, "Cmd_SfogliaScript_Click")
    End Sub

    Private Sub Cmd_SfogliaServer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_SfogliaServer.Click
        On Error GoTo ErrorHandler

        Dim lFolder As String

        lFolder = BrowseFolder(Me.Handle.ToInt32, "Selezionare la directory")
        If Not IsNothing(lFolder) Then
            ' SourceDirectory and Txt_DirServer are set together from the chosen folder.
            SourceDirectory = lFolder
            Txt_DirServer.Text = lFolder
        End If

        Exit Sub
ErrorHandler:
        ShowError(Err, "Cmd_SfogliaServer_Click")
    End Sub

    ''' <summary>
    ''' Public, so the Next step can also be triggered from outside the form.
    ''' </summary>
    Public Sub Cmd_Avanti_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Avanti.Click
        On Error GoTo ErrorHandler

        ' Moving forward always runs BeforeChangePanel with the current panel instead of switching
        ' panels directly.
        BeforeChangePanel(PannelloCorrente)
        Exit Sub

ErrorHandler:
        ShowError(Err, "Cmd_Avanti_Click")
    End Sub

End Class
