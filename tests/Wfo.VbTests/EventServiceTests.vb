Imports System.IO
Imports SolraDex.AlyCE.EventServices.Base
Imports SolraDex.AlyCE.InstallationUtilities.Base
Imports Xunit

Public Class EventServiceTests

    Private Class WfoParameters
        Inherits BaseCommandParameters

        Public Overrides Function GetDefaultServiceDescription() As String
            Return "Servizio eventi WFO"
        End Function

        Public Overrides Function GetDefaultServiceDisplayName() As String
            Return "WFO events"
        End Function

        Public Overrides Function GetDefaultServiceName() As String
            Return "WfoEvents"
        End Function
    End Class

    Private Class EventHost
        Implements ICanHandleServiceStartup

        Public Started As New List(Of String)

        Public Sub HandleUIStartup(parameters As ICommandParameters) Implements ICanHandleServiceStartup.HandleUIStartup
            Started.Add("console:" & parameters.ServiceName)
        End Sub

        Public Sub HandleSilentStartup(parameters As ICommandParameters) Implements ICanHandleServiceStartup.HandleSilentStartup
            Started.Add("service:" & parameters.ServiceName)
        End Sub
    End Class

    Public Class WfoSetting
        Inherits BaseServiceSetting

        Public Property IntervalMinute As Integer

        Public Overrides Function GetIniFileName() As String
            Return "WfoEvents.ini"
        End Function
    End Class

    <Fact>
    Public Sub Startup_AsConsole_StartsTheEventServiceInTheConsole()
        Dim host As New EventHost
        Dim parameters As New WfoParameters

        EventServiceUtility.Startup(host, parameters, {"--asconsole", "--servicename", "WfoEventsDitta1"}, "WfoEvents.exe")

        Assert.Equal({"console:WfoEventsDitta1"}, host.Started)
        Assert.Equal("demand", parameters.ServiceStartMode)
    End Sub

    <Fact>
    Public Sub Startup_WithWrongArguments_StartsNothing()
        Dim host As New EventHost

        EventServiceUtility.Startup(host, New WfoParameters, {"--asconsole", "--interval", "5"}, "WfoEvents.exe")

        Assert.Empty(host.Started)
    End Sub

    <Fact>
    Public Sub SavedSettingsAreEncryptedAndReadBack()
        Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(folder)
        Try
            Dim s As New WfoSetting With {.IntervalMinute = 15}
            s.SetEnvironmentConfigurations({New EnvironmentConfiguration With {.Environment = "DITTA1", .CompanyCode = "1", .ApplicationUser = "mario"}})

            Assert.True(EventServiceUtility.SaveServiceSettings(s, folder))

            Dim stored As String = File.ReadAllText(Path.Combine(folder, "WfoEvents.ini"))
            Assert.DoesNotContain("mario", stored)
            Dim r = EventServiceUtility.LoadServiceSettings(Of WfoSetting)(folder)
            Assert.Equal(15, r.IntervalMinute)
            Dim env = r.EnvironmentsConfiguration.Single()
            Assert.Equal("DITTA1", env.Environment)
            Assert.Equal("mario", env.ApplicationUser)

            ' A plain JSON file is read as it is.
            File.WriteAllText(Path.Combine(folder, "WfoEvents.ini"), "{""IntervalMinute"":7}")
            Assert.Equal(7, EventServiceUtility.LoadServiceSettings(Of WfoSetting)(folder).IntervalMinute)
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub MissingOrUnreadableSettingsGiveTheDefaults()
        Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(folder)
        Try
            Assert.Equal(0, EventServiceUtility.LoadServiceSettings(Of WfoSetting)(folder).IntervalMinute)
            File.WriteAllText(Path.Combine(folder, "WfoEvents.ini"), "not a settings file")
            Dim r = EventServiceUtility.LoadServiceSettings(Of WfoSetting)(folder)
            Assert.Equal(0, r.IntervalMinute)
            Assert.Empty(r.EnvironmentsConfiguration)
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

End Class
