Imports System.IO

''' <summary>
''' Main window of Configurazione.exe: edits the paths of JalvotroUpdaterService.exe.config (the file
''' that the service, JalvotroUpdater and this program share) and marks the updater as configured.
''' Address, port and forced registration are edited in SettingsA.
''' </summary>
Public Class FrmConfigurazione

    Private settingsFile As String
    Private settings As MySettigns
    Private registerAll As Boolean

    Public Sub New()
        Me.New(AppDomain.CurrentDomain.BaseDirectory & "JalvotroUpdaterService.exe.config")
    End Sub

    Public Sub New(ByVal fileSettings As String)
        InitializeComponent()
        settingsFile = fileSettings
    End Sub

    Private Sub FrmConfigurazione_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        settings = New MySettigns(settingsFile)
        If File.Exists(settingsFile) Then
            Try
                settings.ReadConfig()
                ' ReadConfig also loads FileSettingsXml from the file (empty as shipped): save to the file read.
                settings.FileSettingsXml = settingsFile
                registerAll = (ConfigHelper.ReadConfigFromFile(settingsFile, "RegisterAll") = "1")
            Catch ex As Exception
                lblMessage.Text = "Errore lettura configurazione: " & ex.Message
            End Try
        Else
            lblMessage.Text = "File di configurazione mancante"
        End If
        If String.IsNullOrEmpty(settings.IpClient) Then settings.IpClient = "127.0.0.1"
        If String.IsNullOrEmpty(settings.PortClient) Then settings.PortClient = "8000"

        txbClientPath.Text = settings.JalvotroClientPath
        txbCrystalClient.Text = settings.CrystalPathClient
        txbLogPath.Text = settings.LogFilePath
        txbServerPath.Text = settings.JalvotroServerPath
        txbCrystalServer.Text = settings.CrystalPathServer
        txbUpdaterPath.Text = settings.UpdtaterUpdatePath
        txbIniFile.Text = settings.LandaTiaFileIniPath
    End Sub

    Private Sub btnAdvanced_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdvanced.Click
        Using frm As New SettingsA()
            frm.FileSettings = settingsFile
            AddHandler frm.ev, AddressOf AdvancedSettingsChanged
            frm.ShowDialog(Me)
        End Using
    End Sub

    Private Sub AdvancedSettingsChanged(ByVal e As SettingsA.EventOfAdvancedSettingsArgs)
        settings.IpClient = e.Ip
        settings.PortClient = e.Port
        registerAll = e.RegisterAll
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        For Each txb As TextBox In {txbClientPath, txbLogPath, txbServerPath, txbUpdaterPath, txbIniFile}
            If String.IsNullOrEmpty(txb.Text.Trim()) Then
                lblMessage.Text = "Compilare tutti i percorsi obbligatori"
                txb.Focus()
                Return
            End If
        Next
        ' The paths are joined to file names without a separator, so they must end with "\".
        SettingsA.CheckIfLastCharIsSlash(grpClient)
        SettingsA.CheckIfLastCharIsSlash(grpServer)

        settings.JalvotroClientPath = txbClientPath.Text
        settings.CrystalPathClient = txbCrystalClient.Text
        settings.LogFilePath = txbLogPath.Text
        settings.JalvotroServerPath = txbServerPath.Text
        settings.CrystalPathServer = txbCrystalServer.Text
        settings.UpdtaterUpdatePath = txbUpdaterPath.Text
        settings.LandaTiaFileIniPath = txbIniFile.Text
        settings.IsConfigured = True
        Try
            settings.WriteConfig()
            ConfigHelper.WriteSetting(New Dictionary(Of String, String) From {{"RegisterAll", If(registerAll, "1", "0")}}, settingsFile)
            lblMessage.Text = "Configurazione salvata"
        Catch ex As Exception
            lblMessage.Text = "Errore salvataggio configurazione: " & ex.Message
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
