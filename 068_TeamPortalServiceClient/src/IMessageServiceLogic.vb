' Declares a three-step relay by its types: fetch up to a maximum number of unprocessed messages
' for a procedure, send one to the portal, then handle the reply.
Imports TeamPortalServiceClient.wsSendMessageToTP

Public Interface IMessageServiceLogic

    Function ExtractNotProcessedMessages(parProcedura As Integer, parMaxNumMessages As Integer) As List(Of TpWsParamCall)

    Function NotifyToPortal(idProcedura As Integer, jalvotroMessage As TpWsParamCall) As TpWsMessageReply

    Function ProcessMessageReply(wsMessageReply As TpWsMessageReply) As Boolean

End Interface
