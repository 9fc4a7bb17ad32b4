Imports System.IO
Imports Xunit

''' <summary>Configurazione.exe (040) reads and saves JalvotroUpdaterService.exe.config.</summary>
Public Class ConfigurazioneTests

    Private Shared Function Read(ByVal file As String, ByVal key As String) As String
        Return Global.Updater.ConfigHelper.ReadConfigFromFile(file, key)
    End Function

    <Fact>
    Public Sub ShippedConfigurationIsSavedAndReadAgain()
        Using bed As New UpdateTestbed()
            ' 053's App.config as shipped beside Configurazione.exe (FileSettingsXml="").
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "JalvotroUpdaterService.exe.config"), bed.SettingsFile, True)

            Using frm As New Configurazione.FrmConfigurazione(bed.SettingsFile)
                UpdateTestbed.ShowUntil(frm, Function() True)
                Assert.Equal("\FRAMEWORK\EXE\landatia.ini", UpdateTestbed.Find(Of TextBox)(frm, "txbIniFile").Text)
                UpdateTestbed.Find(Of TextBox)(frm, "txbClientPath").Text = "C:\Jalvotro"
                UpdateTestbed.Find(Of TextBox)(frm, "txbLogPath").Text = "C:\Jalvotro\Log"
                UpdateTestbed.Find(Of TextBox)(frm, "txbServerPath").Text = "\\srv\Jalvotro"
                UpdateTestbed.Find(Of TextBox)(frm, "txbUpdaterPath").Text = "\\srv\Updater"
                UpdateTestbed.Find(Of Button)(frm, "btnSave").PerformClick()
                Assert.Equal("Configurazione salvata", UpdateTestbed.Find(Of Label)(frm, "lblMessage").Text)
            End Using

            Using frm As New Configurazione.FrmConfigurazione(bed.SettingsFile)
                UpdateTestbed.ShowUntil(frm, Function() True)
                Assert.Equal("\\srv\Jalvotro\", UpdateTestbed.Find(Of TextBox)(frm, "txbServerPath").Text)
                Assert.Equal("C:\Jalvotro\", UpdateTestbed.Find(Of TextBox)(frm, "txbClientPath").Text)
            End Using
            Assert.Equal("True", Read(bed.SettingsFile, "IsConfigured"))
            Assert.Equal("8000", Read(bed.SettingsFile, "PortClient"))
            Assert.Equal("0", Read(bed.SettingsFile, "RegisterAll"))
        End Using
    End Sub

    <Fact>
    Public Sub EmptyPathsAreNotSaved()
        Using bed As New UpdateTestbed()
            Dim s As New Global.Updater.MySettigns(bed.SettingsFile)
            s.WriteConfig()
            Using frm As New Configurazione.FrmConfigurazione(bed.SettingsFile)
                UpdateTestbed.ShowUntil(frm, Function() True)
                UpdateTestbed.Find(Of Button)(frm, "btnSave").PerformClick()
                Assert.Equal("Compilare tutti i percorsi obbligatori", UpdateTestbed.Find(Of Label)(frm, "lblMessage").Text)
            End Using
            Assert.Equal("False", Read(bed.SettingsFile, "IsConfigured"))
        End Using
    End Sub

    <Fact>
    Public Sub MissingFileIsShown()
        Using frm As New Configurazione.FrmConfigurazione(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".config"))
            UpdateTestbed.ShowUntil(frm, Function() True)
            Assert.Equal("File di configurazione mancante", UpdateTestbed.Find(Of Label)(frm, "lblMessage").Text)
            Assert.Equal("", UpdateTestbed.Find(Of TextBox)(frm, "txbServerPath").Text)
        End Using
    End Sub

End Class
