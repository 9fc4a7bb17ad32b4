Imports System.IO
Imports FWBO_RESOURCE
Imports Xunit

Public Class LogTests

    ' SQL Server cannot run here: the log is pointed at a port of this machine where nothing listens.
    Private Const NoServer As String = "Data Source=127.0.0.1,1;Initial Catalog=MODELLO;User ID=sa;Password=x;Connect Timeout=3"

    <Fact>
    Public Sub LogRunAgainstAnUnreachableDatabaseIsRecordedInTheStatus()
        Dim log As New CLSFW_LOG()
        log.Initialize(1, 2, 3, "STAT", True, NoServer)
        Assert.Equal(0, log.LogStart(CLSFW_PUBLICENUM.LogModeType.NONE))
        Assert.Equal(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, log.Status)
        Assert.Contains("LogStart", log.StatusDescription)

        ' The database write comes first: when it fails the message is not counted.
        log.LogWrite(CLSFW_PUBLICENUM.LogMessageType.TYPE_ERROR, "errore", True, True)
        Assert.Equal(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, log.Status)
        Assert.Equal(0, log.TotalMessage)
        Assert.Equal(0, log.ErrorCount)

        ' With no counted error the end status is deduced as completed.
        log.LogEnd()
        Assert.Equal(CLSFW_PUBLICENUM.LogStatus.LOG_COMPLETED, log.StatusLog)
        log.LogEnd(CLSFW_PUBLICENUM.LogStatus.LOG_ERROR)
        Assert.Equal(CLSFW_PUBLICENUM.LogStatus.LOG_ERROR, log.StatusLog)
    End Sub

    <Fact>
    Public Sub LogStartThrowsOnlyWhenRaiseExceptionIsSet()
        Dim log As CLSFW_LOG = New CLSFW_CONSTRUCTOR().getCLSFW_LOG(True)
        log.Initialize(1, 2, NETConnectionString:=NoServer)
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub() log.LogStart())
        Assert.StartsWith("CLSFW_LOG: ", ex.Message)
    End Sub

    <Fact>
    Public Sub DebugLinesOfTheLibraryGoToTheNLogFile()
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".log")
        Dim config As New NLog.Config.LoggingConfiguration()
        Dim target As New NLog.Targets.FileTarget("file") With {.FileName = file, .Layout = "${logger}|${level}|${message}"}
        config.AddRuleForAllLevels(target)
        NLog.LogManager.Configuration = config
        Try
            Dim dialog As New CLSFW_DIALOGOPENFILE()
            dialog.Dispose()
            NLog.LogManager.Flush()
        Finally
            NLog.LogManager.Configuration = Nothing
        End Try
        Dim lines As String() = IO.File.ReadAllLines(file)
        Assert.Contains("FWBO_RESOURCE|Debug|CLSFW_DIALOGOPENFILE - New", lines)
        Assert.Contains("FWBO_RESOURCE|Debug|CLSFW_DIALOGOPENFILE - Dispose() fine", lines)
        IO.File.Delete(file)
    End Sub

End Class
