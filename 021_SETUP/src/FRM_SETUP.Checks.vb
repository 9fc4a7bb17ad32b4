' Runs the pre-install checks of the setup form and shows their outcome.
' VerificaRequisitiMinimiInstallazione calls the individual Verifica* and Controllo* functions and
' sets a checked or _error image and a label for each check. It fills the detail lists List2 to
' List5Sistema with messages and stores each outcome in form-level flags, which it finally
' combines with And into its result. The checks read the chosen folder in Txt_DirLocale and files
' under its FRAMEWORK\EXE subfolder, the setup's own folder, the HKLM uninstall keys, WMI
' SecurityCenter and running processes. VerificaRuntime and VerificaOS return True on a problem
' while the other checks return True on success, so the callers test them the opposite way. Option
' Compare Text makes the string = and <> comparisons in this file ignore case.
Option Compare Text

Imports System.Windows.Forms
Imports System.Security
Imports System.Net.NetworkInformation
Imports System.ServiceProcess
Imports System
Imports System.IO
Imports Ionic.Zip
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Runtime.InteropServices

Partial Friend Class FRM_SETUP
    Inherits System.Windows.Forms.Form

#Region " Variabili Private "
#End Region

#Region " Controlli "
#End Region

#Region " Funzioni Private "
    ''' <summary>
    ''' Returns True only when every check passes. IsValidReq is False while the checks run and True
    ''' once they end, whatever the result. The other Is* flags are fields, so each branch below
    ''' must set the ones it owns, or the value from an earlier run stays.
    ''' </summary>
    Private Function VerificaRequisitiMinimiInstallazione() As Boolean
        IsValidReq = False
        IsValidSystem = True
        Dim RetVal As Boolean
        Dim IsCongruente As Boolean
        Dim IsCorrectPath As Boolean

        ' Both path checks run first; their four combinations below decide which messages go into
        ' List3 and how IsValidProduct and IsValidPath are set.
        IsCongruente = VerificaCongruenzaProdotto()
        IsCorrectPath = VerificaPercorsoInstallazione()

        ' Clearing List5Sistema also removes its columns, so its single column is added again
        ' before any message goes in.
        List1.Items.Clear()
        List2.Items.Clear()
        List3.Items.Clear()
        List4.Items.Clear()
        List5Sistema.Clear()
        List5Sistema.Columns.Add("desc", 470)
        _Lbl_Install_9.Cursor = Cursors.Default
        _Lbl_Install_7.Cursor = Cursors.Default
        _Lbl_Install_6.Cursor = Cursors.Default
        _Lbl_Install_11.Cursor = Cursors.Default

        _Lbl_install_Sistema.Cursor = Cursors.Default
        ' The system check starts as passed; a later failure in the runtime, OS, pending-file or
        ' antivirus check switches image, label and IsValidSystem to the error state.
        _Lbl_install_Sistema.Text = "Verifica di sistema"
        picSistema.Image = My.Resources.checked
        picListSistema.Visible = False

        'Controllo I Requisiti minimi:
        '------------------------------------------
        If IsCongruente And IsCorrectPath Then
            _Lbl_Install_9.Text = "Verifica congruenza prodotto"
            picMinReq.Image = My.Resources.checked
            picListPath.Visible = False
            IsValidProduct = True
            IsValidPath = True
        ElseIf Not IsCongruente And IsCorrectPath Then
            ' The path contains the expected "SolraDex Software\" segment but ends in another
            ' folder, e.g. C:\SolraDex Software\ABC\Other.
            _Lbl_Install_9.Text = "Il prodotto non può essere installato nel percorso scelto"
            List3.Items.Add("Il nome del prercorso d'installazione non corrisponde al nome prodotto")
            picMinReq.Image = My.Resources._error
            picListPath.Visible = True
            IsValidProduct = False
            IsValidPath = True
        ElseIf IsCongruente And Not IsCorrectPath Then
            _Lbl_Install_9.Text = "Il prodotto non può essere installato nel percorso scelto"
            List3.Items.Add("Installare il prodotto in ..\SolraDex Software\" & LabelApplicazione)
            picMinReq.Image = My.Resources._error
            picListPath.Visible = True
            IsValidProduct = True
            IsValidPath = False
        ElseIf Not IsCongruente And Not IsCorrectPath Then
            ' Both checks fail, so both messages are listed, e.g. for D:\Programs\Other.
            _Lbl_Install_9.Text = "Il prodotto non può essere installato nel percorso scelto"
            List3.Items.Add("Il nome del prercorso d'installazione non corrisponde al nome prodotto")
            List3.Items.Add("Installare il pordotto in NomeDrive:\SolraDex Software\" & LabelApplicazione)
            picMinReq.Image = My.Resources._error
            picListPath.Visible = True
            IsValidProduct = False
            IsValidPath = False
        End If

        ' Or does not short-circuit, so both functions always run and each can add its own line to
        ' List5Sistema; here True means a problem was found.
        If VerificaRuntime() Or VerificaOS() Then
            picSistema.Image = My.Resources._error
            _Lbl_install_Sistema.Text = "Rilevati problemi di sistema"
            picListSistema.Visible = True
            IsValidSystem = False
        End If

        'controllo installazione esistente
        '-----------------------------------
        If VerificaInstallazioneEsistente() Then

            ' An upgrade package needs the installed version to reach the minimum requirement
            ' before the ordinary version comparison is made.
            If UPGRADE Then

                If VerificaVersioneMinima() Then
                    picComp.Image = My.Resources.checked
                    IsReqMinVer = True

                    'controllo versione
                    '----------------------
                    If VerificaVersione() Then
                        picComp.Image = My.Resources.checked
                        picLstComp.Visible = False
                        IsMajorVer = True
                    Else
                        picComp.Image = My.Resources._error
                        _Lbl_Install_7.Text = "Rilevati problemi di compatibilità versione"
                        List2.Items.Add("Versione non compatibile con il pacchetto installato.")
                        List2.Items.Add("Versione setup: " & Versione & " build " & BUILD_SETUP)
                        List2.Items.Add("Versione pacchetto installato: " & versioneInstallata & IIf(VERSIONEAPP, " build " & buildInstallata, ""))
                        picLstComp.Visible = True
                        IsMajorVer = False

                    End If
                Else
                    ' When the minimum is not met, IsMajorVer keeps its earlier value; the final
                    ' result is False regardless, because IsReqMinVer is False.
                    picComp.Image = My.Resources._error
                    _Lbl_Install_7.Text = "Rilevati problemi di compatibilità"
                    List2.Items.Add("Non è possibile applicare l'aggiornamento di versione " & Versione & " build " & BUILD_SETUP)
                    List2.Items.Add("per l'attuale installazione " & versioneInstallata & IIf(VERSIONEAPP, " build " & buildInstallata, ""))
                    List2.Items.Add("Requisito minimo richiesto: " & MIN_REQ & " build " & BUILD_REQUIRED)
                    picLstComp.Visible = True
                    IsReqMinVer = False
                End If
            Else

                ' A full setup over an existing installation only needs the version comparison,
                ' and the minimum requirement counts as met.
                If VerificaVersione() Then
                    picComp.Image = My.Resources.checked
                    picLstComp.Visible = False
                    IsMajorVer = True
                    IsReqMinVer = True
                Else
                    picComp.Image = My.Resources._error
                    _Lbl_Install_7.Text = "Rilevati problemi di compatibilità versione"
                    ' VerificaVersione also fails when landatia.ini is absent, so the file is
                    ' tested again here to choose which message explains the failure.
                    If System.IO.File.Exists(Txt_DirLocale.Text & "\FRAMEWORK\EXE\landatia.ini") Then
                        List2.Items.Add("Un applicativo di versione superiore risulta già installato")
                        List2.Items.Add("Versione setup " & Versione & " build " & BUILD_SETUP)
                        List2.Items.Add("Versione applicativo installato " & versioneInstallata & IIf(VERSIONEAPP, " build " & buildInstallata, ""))
                    Else
                        List2.Items.Add("File landatia.ini non trovato")
                    End If
                    picLstComp.Visible = True
                    IsMajorVer = False
                    IsReqMinVer = True
                End If
            End If


            ' Runs only when an installation exists; any *.PendingOverwrite file in a module
            ' folder marks the system check as failed.
            If Not ControlloPendingOverwrite() Then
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

            If UPGRADE Then

                ' An upgrade with no existing installation is refused when SetupFromCd is True,
                ' meaning FWBO_LibSrv.dll is missing beside the setup; otherwise all version flags
                ' pass.
                If SetupFromCd() Then
                    picComp.Image = My.Resources._error
                    picLstComp.Visible = True
                    _Lbl_Install_7.Text = "Rilevati problemi di compatibilità versione"
                    List2.Items.Add("Non è possibile installare il pacchetto d'aggiornamento (release full mancante)")
                    IsReqMinVer = False

                Else
                    IsReqMinVer = True
                    IsMajorVer = True
                    picLstComp.Visible = False
                    picComp.Image = My.Resources.checked
                End If
            Else
                IsReqMinVer = True
                IsMajorVer = True
                picLstComp.Visible = False
                picComp.Image = My.Resources.checked
            End If
        End If

        ' VerificaAntivirus returns True when no enabled antivirus was found, so this branch
        ' handles an active one.
        If Not VerificaAntivirus() Then
            picSistema.Image = My.Resources._error
            _Lbl_install_Sistema.Text = "Rilevati problemi di sistema"
            picListSistema.Visible = True
            IsValidSystem = False
        End If

        If VerificaTaskAperti() Then
            _Lbl_Install_6.Text = "Verifica programmi SolraDex in esecuzione"
            picProc.Image = My.Resources.checked
            picList.Visible = False
            IsCloseTask = True
        Else
            _Lbl_Install_6.Text = "Rilevati programmi SolraDex in esecuzione"
            picProc.Image = My.Resources._error
            picList.Visible = True
            IsCloseTask = False
        End If

        ' No flag is set here for the user check; UtenteIsAdmin is read again directly in the
        ' final And.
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


        ' All seven conditions must hold. For example, an administrator with every other check
        ' valid but one SolraDex process still open gets False through IsCloseTask.
        If IsValidProduct And IsReqMinVer And IsMajorVer And IsValidPath And IsCloseTask And UtenteIsAdmin And IsValidSystem Then
            RetVal = True
        Else
            RetVal = False
        End If
        IsValidReq = True
        Return RetVal

    End Function

    ''' <summary>
    ''' Scans each module folder under DestinationDirectory, subfolders included, and returns False
    ''' at the first *.PendingOverwrite file. Modules whose folder does not exist are skipped, and
    ''' with no such files, or no modules, it returns True.
    ''' </summary>
    Private Function ControlloPendingOverwrite() As Boolean
        For Each MODULO In Engine.GetModuli

            If System.IO.Directory.Exists(DestinationDirectory + "\" + MODULO.Cartella1) Then
                Dim ffA As String
                For Each ffA In Directory.GetFiles(DestinationDirectory + "\" + MODULO.Cartella1, "*.PendingOverwrite", SearchOption.AllDirectories)
                    Return False
                Next
            End If
        Next
        Return True
    End Function

    Private Function VerificaCongruenzaProdotto() As Boolean
        Dim record As Boolean
        Dim PosizioneUltimoSeparatore As Short
        Dim NomeCartellaInstallazioneScelto As String

        'verifico il nome della directory di installazione scelto dall'utente
        PosizioneUltimoSeparatore = InStrRev(Txt_DirLocale.Text, "\", -1, CompareMethod.Text)
        ' The folder name is the text after the last backslash: for "C:\SolraDex Software\ABC" it
        ' is "ABC". With no backslash, InStrRev gives 0 and the whole text is used.
        NomeCartellaInstallazioneScelto = MDL_SETUP.Right(Txt_DirLocale.Text, Len(Txt_DirLocale.Text) - PosizioneUltimoSeparatore)

        ' The match ignores case, so folder "abc" fits LabelApplicazione "ABC".
        record = (UCase(LabelApplicazione) = UCase(NomeCartellaInstallazioneScelto))
        Return record

    End Function

    Private Function VerificaPercorsoInstallazione()
        ' Substring test ignoring case, so any drive and any parent folder before "SolraDex
        ' Software\" is accepted.
        Return Me.Txt_DirLocale.Text.ToLower.Contains(("SolraDex Software\" & LabelApplicazione).ToLower())
    End Function

    ''' <summary>
    ''' An installation counts as existing only when the chosen folder holds
    ''' FRAMEWORK\EXE\Startup.exe; if the folder itself is missing, the function keeps the initial
    ''' False. Besides the result, it fills versioneInstallata, buildInstallata,
    ''' dataGenerazioneInstallata and VERSIONEAPP for the version checks that follow.
    ''' </summary>
    Private Function VerificaInstallazioneEsistente() As Boolean
        VerificaInstallazioneEsistente = False

        If System.IO.Directory.Exists(Me.Txt_DirLocale.Text) Then
            If System.IO.File.Exists(Me.Txt_DirLocale.Text & "\FRAMEWORK\EXE\Startup.exe") Then
                Me.versioneInstallata = Me.GetInstalledVersion(Me.Txt_DirLocale.Text & "\FRAMEWORK\EXE")

                'legge la versione di installazione dall’idoneo file versione
                If System.IO.File.Exists(Me.Txt_DirLocale.Text & "\FRAMEWORK\EXE\VERSIONESETUP") Then
                    buildInstallata = ReadIniValue(Me.Txt_DirLocale.Text & "\FRAMEWORK\EXE\VERSIONESETUP", "Setup", "BuildSetup", True)
                    dataGenerazioneInstallata = ReadIniValue(Me.Txt_DirLocale.Text & "\FRAMEWORK\EXE\VERSIONESETUP", "Setup", "DataGenerazione", True)
                    VERSIONEAPP = True
                Else
                    ' Placeholder build for installations without VERSIONESETUP. VERSIONEAPP is
                    ' set to False in this branch, so the build comparisons do not use it.
                    buildInstallata = "0000000000"
                    VERSIONEAPP = False
                End If
                Return True
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' The minimum requirement for an upgrade is an installed version of at least MIN_REQ and, when
    ''' VERSIONESETUP supplied a build, that build numerically at least BUILD_REQUIRED. For example,
    ''' BUILD_REQUIRED "0512" against an installed "0600" gives 512 &lt;= 600, which passes.
    ''' </summary>
    Private Function VerificaVersioneMinima() As Boolean
        Return (Me.versioneInstallata >= MIN_REQ) AndAlso (Not VERSIONEAPP OrElse CLng(BUILD_REQUIRED) <= CLng(buildInstallata))
    End Function

    Private Function VerificaVersione() As Boolean
        If File.Exists(Me.Txt_DirLocale.Text & "\FRAMEWORK\EXE\landatia.ini") Then
            ' Passes when the installed version is not newer than this setup. For an upgrade over
            ' an installation with VERSIONESETUP, the setup build must also be at least the
            ' installed one. Without landatia.ini the function ends without Return and so yields
            ' False.
            Return Me.versioneInstallata <= Me.Versione AndAlso (Not (UPGRADE AndAlso VERSIONEAPP) OrElse CLng(BUILD_SETUP) >= CLng(buildInstallata))
        End If
    End Function

    ''' <summary>
    ''' Stores the count from CaricaProcessi in openProcNumber and passes only when that count is
    ''' zero.
    ''' </summary>
    Private Function VerificaTaskAperti() As Boolean
        openProcNumber = CaricaProcessi()
        Return openProcNumber = 0
    End Function

    ''' <summary>
    ''' Returns True when FWBO_LibSrv.dll is not in the folder of the running setup, and False when
    ''' it is.
    ''' </summary>
    Private Function SetupFromCd() As Boolean
        On Error Resume Next
        Dim DirSetup As String

        DirSetup = My.Application.Info.DirectoryPath
        If Not System.IO.File.Exists(DirSetup & "\" & "FWBO_LibSrv.dll") Then
            SetupFromCd = True
        Else
            SetupFromCd = False
            Err.Clear()
        End If
    End Function

    ''' <summary>
    ''' The SQL 2014 label, its companion label and its icon are hidden first, then shown again only
    ''' if a sql2014 folder sits beside the setup executable.
    ''' </summary>
    Private Sub EnableSqlLabelInstall()
        On Error Resume Next
        Dim DirSetup As String

        _Lbl_Install_13.Visible = False
        _Label13_2.Visible = False
        SQLIco3.Visible = False

        DirSetup = My.Application.Info.DirectoryPath
        If System.IO.Directory.Exists(DirSetup & "\" & "sql2014") Then
            _Lbl_Install_13.Visible = True 'sql 2014
            _Label13_2.Visible = True
            SQLIco3.Visible = True
        End If
        Err.Clear()
    End Sub

#End Region

#Region " Funzioni Eventi "

    ''' <summary>
    ''' Only delegates to EnableSqlLabelInstall; On Error Resume Next keeps any error from reaching
    ''' the caller.
    ''' </summary>
    Private Sub PosizionaLblInstall()
        On Error Resume Next

        EnableSqlLabelInstall()
        Err.Clear()


    End Sub
    Private Sub FRM_SETUP_AutoSizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.AutoSizeChanged

    End Sub

    Private Sub FRM_SETUP_LocationChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LocationChanged

    End Sub

    ''' <summary>
    ''' Each hover and leave pair below tints its label dark red while the pointer is over it and
    ''' restores black when the pointer leaves.
    ''' </summary>
    Private Sub _Lbl_Install_0_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles _Lbl_Install_0.MouseHover
        Me._Lbl_Install_0.ForeColor = Color.FromArgb(160, 60, 60)
    End Sub

    Private Sub _Lbl_Install_0_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles _Lbl_Install_0.MouseLeave
        Me._Lbl_Install_0.ForeColor = Color.Black
    End Sub

    Private Sub _Lbl_Install_1_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles _Lbl_Install_1.MouseHover
        Me._Lbl_Install_1.ForeColor = Color.FromArgb(160, 60, 60)
    End Sub

    Private Sub _Lbl_Install_1_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles _Lbl_Install_1.MouseLeave
        Me._Lbl_Install_1.ForeColor = Color.Black
    End Sub

    Private Sub _Lbl_Install_5_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles _Lbl_Install_5.MouseHover
        Me._Lbl_Install_5.ForeColor = Color.FromArgb(160, 60, 60)
    End Sub

    Private Sub _Lbl_Install_5_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles _Lbl_Install_5.MouseLeave
        Me._Lbl_Install_5.ForeColor = Color.Black
    End Sub

    Private Sub _Lbl_Install_13_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles _Lbl_Install_13.MouseHover
        Me._Lbl_Install_13.ForeColor = Color.FromArgb(160, 60, 60)
    End Sub

    Private Sub _Lbl_Install_13_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles _Lbl_Install_13.MouseLeave
        Me._Lbl_Install_13.ForeColor = Color.Black
    End Sub

    Private Sub _Lbl_Install_3_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles _Lbl_Install_3.MouseHover
        Me._Lbl_Install_3.ForeColor = Color.FromArgb(160, 60, 60)
    End Sub

    Private Sub _Lbl_Install_3_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles _Lbl_Install_3.MouseLeave
        Me._Lbl_Install_3.ForeColor = Color.Black
    End Sub

#End Region

#Region " Funzioni Private "
    ''' <summary>
    ''' Builds a four-digit string from the last two digits of the assembly Minor and Build numbers.
    ''' Version 1.5.23 gives "05" &amp; "23" = "0523", and a Build of 123 keeps only "23".
    ''' </summary>
    Private Function GetBuild() As String
        Dim BUILD$ = "0000"

        BUILD = MDL_SETUP.Right("00" & My.Application.Info.Version.Minor, 2) & MDL_SETUP.Right("00" & My.Application.Info.Version.Build, 2)
        Return BUILD

    End Function

    'Volta lista dei vari antivirus
    Private Function VerificaAntivirus() As Boolean
        ' Queries WMI SecurityCenter, or SecurityCenter2 from Windows major version 6 on, for
        ' AntiVirusProduct entries. OK turns True once any product reads as enabled, and the
        ' function returns its negation.
        Dim oWmi As Object
        Dim antivirus As Object
        Dim av As Object
        Dim name As String = ""
        Dim hex_str As String
        Dim OK As Boolean = False
        Dim bEnable As Boolean = False
        Dim isXPversion As Boolean = (System.Environment.OSVersion.Version.Major < 6)

        Try
            oWmi = GetObject("winmgmts:{impersonationLevel=impersonate}!\\.\root\SecurityCenter" & IIf(isXPversion, "", "2"))
            antivirus = oWmi.ExecQuery("Select * from AntiVirusProduct")

            For Each av In antivirus

                ' A product whose properties cannot be read is skipped without changing OK.
                Try
                    bEnable = False
                    With av
                        name = .DisplayName.ToString

                        If isXPversion Then
                            'XP ..
                            bEnable = (.onAccessScanningEnabled = True)

                        Else
                            'win seven.
                            hex_str = Hex(.productstate.ToString)

                            ' A product counts as enabled when the second and third hex digits of
                            ' productState are "10" or "11"; for example, 266240 is hex 41000,
                            ' whose digits two and three are "10".
                            bEnable = Mid(hex_str, 2, 2) = "10" Or Mid(hex_str, 2, 2) = "11"

                        End If

                        If bEnable Then

                            List5Sistema.Items.Add(New ListViewItem("- L' antivirus " & name & " risulta abilitato, è necessario disabilitarlo durante"))
                            List5Sistema.Items.Add(New ListViewItem("l’aggiornamento/installazione. Si consiglia inoltre di definire un’eccezione/esclusione"))
                            List5Sistema.Items.Add(New ListViewItem("nell’antivirus per il percorso di installazione di Jalvotro."))
                        End If

                        ' Keeps OK True once any product was enabled, so a later disabled product
                        ' cannot reset it.
                        If Not OK Then OK = bEnable

                    End With


                Catch ex As Exception

                End Try

            Next av

        Catch ex As Exception

        End Try

        ' If the WMI query itself fails, the outer Catch leaves OK False and the check passes.
        Return Not OK

    End Function


    ''' <summary>
    ''' Only one detail list is shown at a time. The other four are hidden and their toggle images
    ''' reset to image 3, while List5Sistema flips and its own image shows 3 when open and 4 when
    ''' closed.
    ''' </summary>
    Private Sub picListSistema_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picListSistema.Click
        'Controllo se è già espanso e faccio il giro giusto!
        List1.Visible = False
        List2.Visible = False
        List3.Visible = False
        List4.Visible = False
        List5Sistema.Visible = Not List5Sistema.Visible
        picList.Image = ImageList1.Images.Item(3)
        picLstComp.Image = ImageList1.Images.Item(3)
        picListUser.Image = ImageList1.Images.Item(3)
        picListPath.Image = ImageList1.Images.Item(3)
        picListSistema.Image = ImageList1.Images.Item(IIf(List5Sistema.Visible, 3, 4))


    End Sub

    ''' <summary>
    ''' Returns True on a problem, when CHECKSETUP lists programs under [CheckRuntime] Programs,
    ''' separated by ";", and none of them matches, ignoring case, the DisplayName of an uninstall
    ''' entry under HKLM. One matching name is enough to pass. Without CHECKSETUP the function
    ''' returns the default False.
    ''' </summary>
    Private Function VerificaRuntime() As Boolean
        Dim bFound As Boolean = False
        Dim bRetVal As Boolean = False
        Dim sPrg As String

        tsExeNames = New List(Of String)

        Try

            'Recupera l'eventuale file di configurazione per i prerequisiti
            If System.IO.File.Exists(ApplicationPath & "\CHECKSETUP") Then

                Dim txtPrg As String = ReadIniValue(ApplicationPath & "\CHECKSETUP", "CheckRuntime", "Programs", False)

                'Carica il nome degli eseguibili specificati nel file Config
                If txtPrg <> "" Then
                    tsExeNames.AddRange(txtPrg.Split(";"))
                End If

                Dim registryKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall"

                'controllo tutte le installazioni 
                Using key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey(registryKey)

                    ' An empty Programs value leaves the list empty, so this loop does not run,
                    ' bFound stays False and the runtime is reported missing.
                    For Each sPrg In tsExeNames
                        bFound = False

                        For Each subkey As String In key.GetSubKeyNames()
                            Using subkey2 As RegistryKey = key.OpenSubKey(subkey)
                                ' Appending "" turns a missing DisplayName into an empty string
                                ' before ToUpper.
                                If sPrg.ToUpper = (subkey2.GetValue("DisplayName") & "").ToUpper Then
                                    bFound = True
                                    Exit For

                                End If
                            End Using
                        Next


                        If bFound Then Exit For


                    Next
                    If Not bFound Then
                        bRetVal = True
                        List5Sistema.Items.Add(New ListViewItem("- Solradex Runtime non risulta installata"))
                    End If

                End Using


                Return bRetVal

            End If

        Catch ex As Exception
            ' After the message box the function returns the default False.
            MsgBox("Errore VerificaRuntime: " & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Returns True on a problem: Windows versions below major version 6 are reported as
    ''' unsupported.
    ''' </summary>
    Private Function VerificaOS() As Boolean


        Dim OsVersion As Version = Environment.OSVersion.Version
        Dim bRetVal As Boolean
        If OsVersion.Major < 6 Then
            'XP
            List5Sistema.Items.Add(New ListViewItem("- Il sistema operativo presente non è supportato"))
            bRetVal = True

        Else
            'Win7-8
        End If
        Return bRetVal

    End Function

    Private Structure BROWSEINFO
        Dim hOwner As Integer
        Dim pidlRoot As Integer
        Dim pszDisplayName As String
        Dim lpszTitle As String
        Dim ulFlags As Integer
        Dim lpfn As Integer
        Dim lParam As Integer
        Dim iImage As Integer
    End Structure

    Public Enum sqlVersion
        [sql2005]
        [sql2008]
        [sql2008R2]
        [sql2012]
        [sql2014]
    End Enum

    Public Enum tsEnumInstallType
        tsInstallClient
        tsInstallServer
        tsInstallUninstall
        tsInstallDatabase
        tsInstallMSDEOnly
    End Enum

    ''' <summary>
    ''' The members have no explicit values, so they are numbered from 0 in declaration order, from
    ''' tsBenvenuto = 0 to tsRequisitiMinimiInstallazione = 13.
    ''' </summary>
    Public Enum tsEnumPannelli
        tsBenvenuto
        tsScegliLocale
        tsScegliCrystal
        tsScegliServer
        tsScegliScript
        tsConnessione
        tsRestore
        tsScript
        tsInstallaModuli
        tsInstallaMSDE
        tsRestoreVuoto
        tsFine
        tsPrerequisiti
        tsRequisitiMinimiInstallazione
    End Enum

    Public Delegate Sub FormScaricatoEventHandler()

    Public Enum SqlEngineType
        MSDEEngine
        Sql2005Engine
    End Enum

#End Region


End Class
