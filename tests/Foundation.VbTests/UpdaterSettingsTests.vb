Imports System.IO
Imports Updater
Imports Xunit

Public Class UpdaterSettingsTests

    <Fact>
    Public Sub WrittenSettingsAreReadBackIntoAnotherInstance()
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".config")
        Try
            Dim s As New MySettigns(file)
            s.JalvotroServerPath = "\\srv\jalvotro"
            s.IpClient = "127.0.0.1"
            s.IsConfigured = True
            s.WriteConfig()

            Dim r As New MySettigns(file)
            r.ReadConfig()
            Assert.Equal("\\srv\jalvotro", r.JalvotroServerPath)
            Assert.Equal("127.0.0.1", r.IpClient)
            Assert.True(r.IsConfigured)

            r.PortClient = "8000"
            r.WriteConfig()
            Assert.Equal("8000", ConfigHelper.ReadConfigFormFile(file, "PortClient"))
        Finally
            If IO.File.Exists(file) Then IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub MissingKeyIsReported()
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".config")
        Try
            ConfigHelper.CreateConfigFile(file)
            Dim ex = Assert.Throws(Of Exception)(Function() ConfigHelper.ReadConfigFormFile(file, New List(Of String) From {"Nope"}))
            Assert.StartsWith("Nope", ex.Message)
        Finally
            If IO.File.Exists(file) Then IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub SettingIsWrittenUnderAppSettingsWhenAnotherSectionHasTheKey()
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".config")
        Try
            IO.File.WriteAllText(file, "<configuration><other><add key=""IpClient"" value=""10.0.0.1"" /></other><appSettings /></configuration>")
            ConfigHelper.WriteSetting(New Dictionary(Of String, String) From {{"IpClient", "127.0.0.1"}}, file)
            Dim doc As New Xml.XmlDocument()
            doc.Load(file)
            Assert.Equal("127.0.0.1", doc.SelectSingleNode("/configuration/appSettings/add[@key='IpClient']/@value")?.Value)
            Assert.Equal("10.0.0.1", doc.SelectSingleNode("/configuration/other/add[@key='IpClient']/@value").Value)
        Finally
            If IO.File.Exists(file) Then IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub NextLogNameCountsOnInAFolderWithAnUnderscore()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "update_log" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(folder)
        Try
            Dim first As String = ConfigHelper.UpFileName(folder)
            IO.File.WriteAllText(first, "")
            Assert.Equal(folder & "Log_" & Now.Date.ToString("ddMMyyyy") & "_2_.txt", ConfigHelper.UpFileName(folder))
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub
End Class
