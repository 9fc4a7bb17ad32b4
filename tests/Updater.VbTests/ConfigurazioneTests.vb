Imports System.IO
Imports Xunit

''' <summary>Configurazione.exe (040) reads and saves JalvotroUpdaterService.exe.config.</summary>
Public Class ConfigurazioneTests

    Private Shared Function Read(ByVal file As String, ByVal key As String) As String
        Return Global.Updater.ConfigHelper.ReadConfigFromFile(file, key)
    End Function

    <Fact>
    Public Sub ConfigurationIsReadAndSaved()
        Using bed As New UpdateTestbed()
            Dim s As New Global.Updater.MySettigns(bed.SettingsFile)
            s.JalvotroServerPath = "\\srv\Jalvotro\"
            s.PortClient = "8100"
            s.WriteConfig()

            Using frm As New Configurazione.FrmConfigurazione(bed.SettingsFile)
                UpdateTestbed.ShowUntil(frm, Function() True)
                Assert.Equal("\\srv\Jalvotro\", UpdateTestbed.Find(Of TextBox)(frm, "txbServerPath").Text)
                UpdateTestbed.Find(Of TextBox)(frm, "txbClientPath").Text = "C:\Jalvotro"
                UpdateTestbed.Find(Of TextBox)(frm, "txbLogPath").Text = "C:\Jalvotro\Log"
                UpdateTestbed.Find(Of TextBox)(frm, "txbUpdaterPath").Text = "\\srv\Updater"
                UpdateTestbed.Find(Of TextBox)(frm, "txbIniFile").Text = "\FRAMEWORK\EXE\landatia.ini"
                UpdateTestbed.Find(Of Button)(frm, "btnSave").PerformClick()
                Assert.Equal("Configurazione salvata", UpdateTestbed.Find(Of Label)(frm, "lblMessage").Text)
            End Using

            Assert.Equal("True", Read(bed.SettingsFile, "IsConfigured"))
            Assert.Equal("C:\Jalvotro\", Read(bed.SettingsFile, "JalvotroClientPath"))
            Assert.Equal("\\srv\Updater\", Read(bed.SettingsFile, "UpdtaterUpdatePath"))
            Assert.Equal("8100", Read(bed.SettingsFile, "PortClient"))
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
