' Decides whether an existing installation may be upgraded, and drives the collapsible result
' lists on the setup form. VerificaInstallazioneEsistente reads the installed version and build
' from files under the chosen folder into shared fields. VerificaVersioneMinima calls
' GetValToCheck for the allowed bounds and fiscal version, compares them with those fields, and
' writes each failure to List2. GetReleaseInfo must run before VerificaVersione. Option Compare
' Text makes every string =, < and > here a case-insensitive, character-by-character text
' comparison, which is how all version and build bounds are ordered.
Option Compare Text
Imports System.IO
Imports System.Runtime.InteropServices
Partial Friend Class FRM_SETUP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' System warnings list: VerificaAntivirus fills it, and picListSistema shows or hides it.
    ''' </summary>
    Public WithEvents List5Sistema As System.Windows.Forms.ListView
    Public WithEvents picListSistema As System.Windows.Forms.PictureBox

    ' Engine per il setup

    'Gestione dei processi da chiudere prima dell'installazione

#Region "Condizioni iniziali"

#Region "Verifiche"

    Private Function VerificaInstallazioneEsistente() As Boolean
        ' If the folder is missing, no Return runs and the function yields False, the Boolean
        ' default.
        If Directory.Exists(Txt_DirLocale.Text) Then
            If File.Exists(Txt_DirLocale.Text & "\FRAMEWORK\EXE\Startup.exe") Then
                ' Sets versioneInstallata and buildInstallata, which VerificaVersioneMinima and
                ' VerificaVersione need; call this first.
                versioneInstallata = GetInstalledVersion(Txt_DirLocale.Text & "\FRAMEWORK\EXE")
                buildInstallata = GetInstalledBuild(Txt_DirLocale.Text & "\FRAMEWORK\EXE")
                Return True
            Else
                Return False
            End If
        End If
    End Function

    Private Function VerificaVersioneMinima() As Boolean
        'Traccia della verifica della versione minima,versione massima build e versione minima per la versione fiscale
        Dim OK As Boolean = True
        ' An unreadable version means no installation to check, so this fails without listing any
        ' message.
        If versioneInstallata Is Nothing Then Return False
        ' Compares only the first 8 characters; a version string shorter than 8 throws
        ' ArgumentOutOfRangeException.
        Dim strVersioneFormattata As String = versioneInstallata.ToString.Substring(0, 8)

        ' Fills the bound fields and versioneFiscale before any comparison below reads them.
        GetValToCheck()

        'Versione jalvotro installata
        If Not checkVersioneMin = "" Then
            ' A text comparison, so with equal-width strings "20.01.05" > "20.01.04" marks the
            ' install as too old.
            If checkVersioneMin > strVersioneFormattata Then
                List2.Items.Add("La versione installata è minore della versione minima richiesta" & checkVersioneMin)
                OK = False
            ElseIf checkVersioneMin = strVersioneFormattata AndAlso Not checkBuildMin = "" And checkBuildMin > buildInstallata Then
                List2.Items.Add("La build installata " & buildInstallata & " è minore della build minima richiesta " & checkBuildMin)
                OK = False
            End If
        End If

        If Not checkVersioneMax = "" Then
            If checkVersioneMax < strVersioneFormattata Then
                List2.Items.Add("La versione installata è maggiore della versione massima richiesta" & checkVersioneMax)
                OK = False
            ElseIf checkVersioneMax = strVersioneFormattata AndAlso Not checkBuildMax = "" And checkBuildMax < buildInstallata Then
                List2.Items.Add("La build installata " & buildInstallata & " è maggiore della build massima richiesta " & checkBuildMax)
                OK = False
            End If
        End If

        'Versione Fiscale    
        If checkVersioneFiscaleMin = "" And checkVersioneFiscaleMax = "" And versioneFiscale = "" Then
            List2.Items.Add("La versione fiscale installata non trovata")
            OK = False
        Else
            If Not checkVersioneFiscaleMin = "" And checkVersioneFiscaleMin > versioneFiscale Then
                List2.Items.Add("La versione fiscale installata " & versioneFiscale & " è minore della versione fiscale minima richiesta " & checkVersioneFiscaleMin)
                OK = False
            End If
        End If

        ' Runs whether or not the block above failed, so both fiscal messages can appear together.
        If Not checkVersioneFiscaleMax = "" And checkVersioneFiscaleMax < versioneFiscale Then
            List2.Items.Add("La versione fiscale installata " & versioneFiscale & "  è maggiore della versione fiscale massima richiesta " & checkVersioneFiscaleMax)
            OK = False
        End If

        'Return impostato nella routine di verifica-installazione
        Return OK

    End Function

    Private Function VerificaVersione() As Boolean

        ' True when the installed version sorts below the release version, so an upgrade applies;
        ' Version is only set by GetReleaseInfo.
        If versioneInstallata < Version Then
            Return True
        Else
            Return False
        End If

    End Function

    Private Function VerificaTaskAperti() As Boolean
        VerificaTaskAperti = False

        ' CaricaProcessi gives the count of processes that must be closed; it is kept in
        ' openProcNumber for later use.
        openProcNumber = CaricaProcessi()

        If openProcNumber = 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    Private Sub VerificaCredenziali()
        ' Any failure while reading the identity jumps to ErrorHandler.
        On Error GoTo ErrorHandler

        strUtente = fUserNTDomain() & "\" & CurrentUser()
        UtenteIsAdmin = VerifyIsUserAnAdmin()

        Exit Sub
ErrorHandler:
        ' If the user cannot be determined, setup proceeds as though the user were an
        ' administrator.
        UtenteIsAdmin = True
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Reads [Setup] VersioneApp from landatia.ini in the given folder; on error returns Nothing,
    ''' which makes VerificaVersioneMinima fail.
    ''' </summary>
    Private Function GetInstalledVersion(ByRef JalvotroPath As String) As String
        On Error GoTo ErrorHandler

        Return ReadIniValue(JalvotroPath & "\landatia.ini", "Setup", "VersioneApp")

' Reached only through On Error, because the Return above leaves the function first.
ErrorHandler:
        Err.Clear()
        Return Nothing
    End Function

    ''' <summary>
    ''' Reads [Setup] BuildSetup from the VERSIONESETUP file; on error returns ten zeros, which sort
    ''' below any equal-width build.
    ''' </summary>
    Private Function GetInstalledBuild(ByRef JalvotroPath As String) As String
        On Error GoTo ErrorHandler

        Return ReadIniValue(JalvotroPath & "\VERSIONESETUP", "Setup", "BuildSetup")

ErrorHandler:
        Err.Clear()
        Return "0000000000"
    End Function

    ''' <summary>
    ''' Errors are swallowed, so Version and MIN_REQ keep their earlier values if the release file
    ''' cannot be loaded.
    ''' </summary>
    Private Sub GetReleaseInfo()
        On Error GoTo ErrorHandler
        'Carica il file release
        Engine.CaricaReleaseIni()
        ' Carica le variabili globali
        Version = Engine.VersioneProdottoRelease
        MIN_REQ = Engine.PrerequisitoVersioneRelease
        Exit Sub
ErrorHandler:
        Err.Clear()
    End Sub

#End Region

#Region "Controllo verifiche eventuali"

    ''' <summary>
    ''' Accordion behaviour, shared by every pic*_Click handler: hide the other lists, reset their
    ''' icons to image 3, then toggle this list and show image 4 while it is open.
    ''' </summary>
    Private Sub picList_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles picList.Click
        List2.Visible = False
        List3.Visible = False
        List4.Visible = False
        picListUser.Image = ImageList1.Images.Item(3)
        picLstComp.Image = ImageList1.Images.Item(3)
        picListPath.Image = ImageList1.Images.Item(3)
        List5Sistema.Visible = False
        picListSistema.Image = ImageList1.Images.Item(3)
        If List1.Visible = True Then
            List1.Visible = False
            picList.Image = ImageList1.Images.Item(3)
        Else
            List1.Visible = True
            picList.Image = ImageList1.Images.Item(4)
        End If
    End Sub

    Private Sub picLstComp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles picLstComp.Click
        List1.Visible = False
        List3.Visible = False
        List4.Visible = False
        picListUser.Image = ImageList1.Images.Item(3)
        picList.Image = ImageList1.Images.Item(3)
        picListPath.Image = ImageList1.Images.Item(3)
        List5Sistema.Visible = False
        picListSistema.Image = ImageList1.Images.Item(3)
        If List2.Visible = True Then
            List2.Visible = False
            picLstComp.Image = ImageList1.Images.Item(3)
        Else
            List2.Visible = True
            picLstComp.Image = ImageList1.Images.Item(4)
        End If
    End Sub

    Private Sub picListPath_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles picListPath.Click
        List1.Visible = False
        List2.Visible = False
        List4.Visible = False
        picListUser.Image = ImageList1.Images.Item(3)
        picList.Image = ImageList1.Images.Item(3)
        picLstComp.Image = ImageList1.Images.Item(3)
        List5Sistema.Visible = False
        picListSistema.Image = ImageList1.Images.Item(3)

        If List3.Visible = True Then
            List3.Visible = False
            picListPath.Image = ImageList1.Images.Item(3)
        Else
            List3.Visible = True
            picListPath.Image = ImageList1.Images.Item(4)
        End If
    End Sub

    Private Sub picListUser_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles picListUser.Click
        List1.Visible = False
        List2.Visible = False
        List3.Visible = False
        picList.Image = ImageList1.Images.Item(3)
        picLstComp.Image = ImageList1.Images.Item(3)
        picListPath.Image = ImageList1.Images.Item(3)
        List5Sistema.Visible = False
        picListSistema.Image = ImageList1.Images.Item(3)

        If List4.Visible = True Then
            List4.Visible = False
            picListUser.Image = ImageList1.Images.Item(3)
        Else
            List4.Visible = True
            picListUser.Image = ImageList1.Images.Item(4)
        End If
    End Sub

    ''' <summary>
    ''' Hover tint for the install labels; MouseLeave restores black.
    ''' </summary>
    Private Sub _Lbl_Install_0_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Lbl_Install_0.MouseHover
        _Lbl_Install_0.ForeColor = System.Drawing.Color.FromArgb(160, 60, 60)
    End Sub

    Private Sub _Lbl_Install_0_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Lbl_Install_0.MouseLeave
        _Lbl_Install_0.ForeColor = System.Drawing.Color.Black
    End Sub

    Private Sub _Lbl_Install_1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Lbl_Install_1.MouseHover
        _Lbl_Install_1.ForeColor = System.Drawing.Color.FromArgb(160, 60, 60)
    End Sub

    Private Sub _Lbl_Install_1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Lbl_Install_1.MouseLeave
        _Lbl_Install_1.ForeColor = System.Drawing.Color.Black
    End Sub

    ''' <summary>
    ''' Loads the fiscal version and the upgrade bounds; any value whose source file is absent keeps
    ''' its earlier content.
    ''' </summary>
    Private Sub GetValToCheck()
        Dim checkFile As String
        Dim srCheck As StreamReader

        checkFile = Txt_DirLocale.Text & "\FRAMEWORK\EXE\versionefiscale"

        If File.Exists(checkFile) Then
            srCheck = New StreamReader(checkFile)

            ' An empty file leaves versioneFiscale unchanged.
            If srCheck.Peek <> -1 Then
                versioneFiscale = Trim(srCheck.ReadLine())

                If Not versioneFiscale = "" AndAlso versioneFiscale.IndexOf(";") > -1 Then
                    ' Keeps only the text before the first ";", e.g. "5;abc" becomes "5".
                    versioneFiscale = versioneFiscale.Substring(0, versioneFiscale.IndexOf(";"))
                End If

                ' A single-character value is prefixed, e.g. "3" becomes "20143".
                If versioneFiscale.Length = 1 Then versioneFiscale = "2014" & versioneFiscale

            End If

            ' Closing releases the file handle after the one line is read.
            srCheck.Close()
            srCheck = Nothing
        End If

        ' VERSIONEUPGRADE is looked up relative to the current working directory, not the install
        ' folder; GetFullPath turns that into an absolute path.
        If File.Exists("VERSIONEUPGRADE") Then
            checkFile = Path.GetFullPath("VERSIONEUPGRADE")
            checkVersioneMin = ReadIniValue(checkFile, "Setup", "VersioneMin")
            checkVersioneMax = ReadIniValue(checkFile, "Setup", "VersioneMax")
            checkBuildMin = ReadIniValue(checkFile, "Setup", "BuildMin")
            checkBuildMax = ReadIniValue(checkFile, "Setup", "BuildMax")

            checkVersioneFiscaleMin = ReadIniValue(checkFile, "Setup", "VersioneFiscaleMin")
            checkVersioneFiscaleMax = ReadIniValue(checkFile, "Setup", "VersioneFiscaleMax")

        End If

    End Sub

    ''' <summary>
    ''' Returns True, meaning setup may proceed, unless some antivirus product reports on-access
    ''' scanning enabled.
    ''' </summary>
    Private Function VerificaAntivirus() As Boolean
        Dim strNomeAVabilitato As String = ""
        Dim IsAvabilitato As Boolean = False

        Dim tsAVstate As String
        Dim OnAccessPerAV As Boolean = False

        ' True when the OS major version is below 6; this selects root\SecurityCenter and
        ' onAccessScanningEnabled, otherwise root\SecurityCenter2 and productState.
        Dim isWindows7 As Boolean = System.Environment.OSVersion.Version.Major < 6

        Dim MyCollection As Object
        Dim Item As Object
        Dim wmi As Object

        Try
            ' If the WMI namespace cannot be opened, the outer Catch runs and no product counts as
            ' enabled.
            wmi = GetObject("winmgmts:{impersonationLevel=impersonate}!\\.\root\SecurityCenter" & IIf(isWindows7, "", "2"))

            MyCollection = wmi.ExecQuery("Select * from AntiVirusProduct")

            For Each Item In MyCollection

                ' A product whose properties fail is skipped; the loop goes on with the next one.
                Try
                    OnAccessPerAV = False

                    With Item
                        strNomeAVabilitato = .DisplayName.ToString

                        If isWindows7 Then
                            OnAccessPerAV = .onAccessScanningEnabled = True
                        Else
                            ' productState becomes a hex string, e.g. 397568 gives "61100";
                            ' characters 2-3 "11" (or "10") count as on-access enabled.
                            tsAVstate = Hex(.productstate.ToString)
                            OnAccessPerAV = Mid(tsAVstate, 2, 2) = "10" Or Mid(tsAVstate, 2, 2) = "11"
                        End If

                        If OnAccessPerAV Then
                            List5Sistema.Items.Add(New ListViewItem("- L' antivirus " & strNomeAVabilitato & " risulta abilitato, è necessario disabilitarlo durante"))
                            List5Sistema.Items.Add(New ListViewItem("l’aggiornamento/installazione. Si consiglia inoltre di definire un’eccezione/esclusione"))
                            List5Sistema.Items.Add(New ListViewItem("nell’antivirus per il percorso di installazione di Jalvotro."))

                            'Verifichiamo se ci sono altre antivirus attivi
                        End If

                        ' Latches True once any product is enabled; later disabled products cannot
                        ' reset it.
                        If Not IsAvabilitato Then IsAvabilitato = OnAccessPerAV

                    End With

                Catch ex As Exception
                    ' Catturata eccezione nella procedura VerificaAntivirus
                End Try

            Next
        Catch ex As Exception
            ' Eccezione nella procedura VerificaAntivirus
        End Try

        'Se l'antivirus è abilitato l'installazione non deve procedere
        Return Not IsAvabilitato

    End Function

    'Sistema
    Private Sub picListSistema_Click(sender As System.Object, e As System.EventArgs) Handles picListSistema.Click
        List1.Visible = False
        List2.Visible = False
        List3.Visible = False
        List4.Visible = False
        ' Unlike the other handlers, this toggles with Not, and the icon index is chosen from the
        ' new visibility.
        List5Sistema.Visible = Not List5Sistema.Visible
        picList.Image = ImageList1.Images.Item(3)
        picLstComp.Image = ImageList1.Images.Item(3)
        picListUser.Image = ImageList1.Images.Item(3)
        picListPath.Image = ImageList1.Images.Item(3)
        picListSistema.Image = ImageList1.Images.Item(IIf(List5Sistema.Visible, 4, 3))
    End Sub

#End Region

#End Region

#Region "GESTIONE PANNELLO 4 (SCEGLI SCRIPT)"

    ''' <summary>
    ''' Field order follows the Win32 BROWSEINFO structure, which matters if it is passed to the
    ''' shell folder dialog.
    ''' </summary>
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

    Public Delegate Sub FormScaricatoEventHandler()


    ''' <summary>
    ''' Panel identifiers for the wizard steps.
    ''' </summary>
    Enum tsEnumPannelli
        tsBenvenuto = 0
        tsScegliLocale = 1
        tsScegliScript = 2
        tsConnessione = 3
        tsScript = 4
        tsInstallaModuli = 5
        tsFine = 6
        tsPrerequisiti = 7
        tsRequisitiMinimiInstallazione = 8
        ''' <summary>
        ''' Same value as tsScegliLocale, so code that tests the value cannot tell these two apart.
        ''' </summary>
        tsPercorsoConfigurazione = tsScegliLocale
        tsInstallaDatabase = 9
        tsCopiaSystem32 = 10
        tsAssociaDB = 11

    End Enum

    ''' <summary>
    ''' Installation modes: client, server, uninstall or database only.
    ''' </summary>
    Enum tsEnumInstallType
        tsInstallClient = 0
        tsInstallServer = 1
        tsInstallUninstall = 2
        tsInstallDatabase = 3

    End Enum


#End Region


End Class
