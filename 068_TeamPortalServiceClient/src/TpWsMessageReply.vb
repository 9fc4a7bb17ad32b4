Imports TeamPortalServiceClient.wsSendMessageToTP

''' <summary>
''' Outcome of one NotifyToPortal call (the class was missing from the sources): the message sent,
''' the portal's answer (status, message, id) when the call went through, or the error that stopped
''' it. ProcessMessageReply records it against the message.
''' </summary>
Public Class TpWsMessageReply

    Public Property IsOk As Boolean
    Public Property Message As TpWsParamCall
    Public Property Response As NotificaResponse
    Public Property ErrorMessage As String

    Public Overrides Function ToString() As String
        Return String.Format("IsOk: {0}, Status: {1}, Id: {2}, Message: {3}, Error: {4}, [{5}]",
                             IsOk,
                             If(Response Is Nothing, Nothing, Response.status),
                             If(Response Is Nothing, Nothing, Response.id),
                             If(Response Is Nothing, Nothing, Response.message),
                             ErrorMessage, Message)
    End Function

End Class
