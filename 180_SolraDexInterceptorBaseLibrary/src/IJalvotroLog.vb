''' <summary>
''' Log sink of the Jalvotro services (missing from the sources): the service hands itself to the
''' libraries it drives, which write their progress and errors into its log files.
''' </summary>
Public Interface IJalvotroLog
    Sub writeLog(ByVal strMessage As String)
    Sub writeErrorLog(ByVal strMessage As String)
End Interface
