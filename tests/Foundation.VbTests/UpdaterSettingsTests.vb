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
End Class
