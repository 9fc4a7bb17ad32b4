' Missing own code of the product, written from its callers: the library's debug log, handed on to NLog
' (logger "FWBO_RESOURCE"; where it writes is set by the program's NLog configuration).
Imports NLog

Friend Module MOD_LOG

    Private ReadOnly Logger As Logger = LogManager.GetLogger("FWBO_RESOURCE")

    Private Function Text(ByVal Source As String, ByVal Message As String) As String
        Return Source & " - " & Message
    End Function

    Public Sub LogTrace(ByVal Source As String, ByVal Message As String)
        Logger.Trace(Text(Source, Message))
    End Sub

    Public Sub LogDebug(ByVal Source As String, ByVal Message As String)
        Logger.Debug(Text(Source, Message))
    End Sub

    Public Sub LogInfo(ByVal Source As String, ByVal Message As String)
        Logger.Info(Text(Source, Message))
    End Sub

    Public Sub LogWarn(ByVal Source As String, ByVal Message As String)
        Logger.Warn(Text(Source, Message))
    End Sub

    Public Sub LogError(ByVal Source As String, ByVal Message As String)
        Logger.Error(Text(Source, Message))
    End Sub

End Module
