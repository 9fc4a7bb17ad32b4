Imports System.Data.SqlClient
Imports SolraDex.Interceptor.BaseLibrary
Imports TeamPortalServiceClient.wsSendMessageToTP

''' <summary>
''' One notification cycle towards the TeamPortal notifications service (the class was missing from
''' the sources; 051 drives it): the messages not yet sent to the portal are read from the database
''' (FW8B_MESSAGGI with their recipients, the tables that 069's client reads), each is sent with
''' notifica, and the reply is recorded on the message (FW8B_FLGTPSENDED 1 sent, -1 failed).
''' </summary>
Public Class TpMessageServiceIntegration
    Implements IMessageServiceLogic

    Private Const SqlMessaggi As String =
        "SELECT TOP (@max) FW8B_ID AS IDMESSAGGIOGE, @procedura AS PROCEDURA, NULL AS PROGRAMMA, NULL AS AZIONE," &
        " ISNULL(MITT.FW07_USERNAME, '(SYSTEM) MONITOR') AS MITTENTE, FW8B_INDTIPO AS TIPO, NULL AS TIPOESTERNO," &
        " FW8B_OGGETTO AS OGGETTO, FW8B_MESSAGGIO AS CORPO, NULL AS PARAMETRI, NULL AS DA, NULL AS A," &
        " STUFF((SELECT ';' + DEST.FW07_USERNAME FROM FW8C_MSGDEST" &
        "        INNER JOIN FW07_APPUSER DEST ON FW8C_MSGDEST.FW8C_ID_FW07 = DEST.FW07_ID" &
        "        WHERE FW8C_MSGDEST.FW8C_IDMESS_FW8B = FW8B_MESSAGGI.FW8B_ID FOR XML PATH('')), 1, 1, '') AS DESTINATARI" &
        " FROM FW8B_MESSAGGI LEFT JOIN FW07_APPUSER MITT ON MITT.FW07_ID = FW8B_MESSAGGI.FW8B_ID_FW07" &
        " WHERE FW8B_FLGTPSENDED = 0 AND FW8B_INDTIPO = 0 AND FW8B_IDMASTER_FW8B = FW8B_ID" &
        " ORDER BY FW8B_ID"

    Private ReadOnly _url As String
    Private ReadOnly _userName As String
    Private ReadOnly _password As String
    Private ReadOnly _connectionString As String

    ''' <summary>Where the cycle writes its progress and errors (optional).</summary>
    Public _log As IJalvotroLog

    ''' <param name="connectionString">A SqlClient connection string of the company database.</param>
    Public Sub New(url As String, userName As String, password As String, connectionString As String)
        _url = url
        _userName = userName
        _password = password
        _connectionString = connectionString
    End Sub

    Public Function ExtractNotProcessedMessages(parProcedura As Integer, parMaxNumMessages As Integer) As List(Of TpWsParamCall) Implements IMessageServiceLogic.ExtractNotProcessedMessages
        Dim table As New DataTable()
        Using cn As New SqlConnection(_connectionString)
            Using cmd As New SqlCommand(SqlMessaggi, cn)
                cmd.Parameters.AddWithValue("@max", parMaxNumMessages)
                cmd.Parameters.AddWithValue("@procedura", parProcedura)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(table)
                End Using
            End Using
        End Using
        Dim list As New List(Of TpWsParamCall)
        For Each row As DataRow In table.Rows
            list.Add(TpWsParamCall.BuildFromRow(row))
        Next
        If _log IsNot Nothing Then _log.writeLog(String.Format("[Integrazione TP] messaggi da inviare: {0}", list.Count))
        Return list
    End Function

    Public Function NotifyToPortal(idProcedura As Integer, jalvotroMessage As TpWsParamCall) As TpWsMessageReply Implements IMessageServiceLogic.NotifyToPortal
        Dim reply As New TpWsMessageReply With {.Message = jalvotroMessage}
        Try
            Dim ws As New notifiche_TeamService()
            ws.Url = _url
            ws.HeadersValue = New Headers With {.username = _userName, .password = _password}
            Dim azione As Boolean? = Nothing
            If jalvotroMessage.AZIONE.HasValue Then azione = jalvotroMessage.AZIONE.Value <> 0
            reply.Response = ws.notifica(idProcedura, jalvotroMessage.TIPO, jalvotroMessage.OGGETTO, jalvotroMessage.CORPO,
                                         jalvotroMessage.DESTINATARI, jalvotroMessage.PROGRAMMA, azione, jalvotroMessage.MITTENTE,
                                         jalvotroMessage.TIPOESTERNO, Nothing, jalvotroMessage.PARAMETRI, jalvotroMessage.DA, jalvotroMessage.A)
            reply.IsOk = True
        Catch ex As Exception
            reply.IsOk = False
            reply.ErrorMessage = ex.Message
            If _log IsNot Nothing Then _log.writeErrorLog("[Integrazione TP] notifica " & jalvotroMessage.IDMESSAGGIOGE & ": " & ex.Message)
        End Try
        Return reply
    End Function

    ''' <summary>True when the message's row took the outcome of the call.</summary>
    Public Function ProcessMessageReply(wsMessageReply As TpWsMessageReply) As Boolean Implements IMessageServiceLogic.ProcessMessageReply
        Using cn As New SqlConnection(_connectionString)
            cn.Open()
            Using cmd As New SqlCommand("UPDATE FW8B_MESSAGGI SET FW8B_FLGTPSENDED = @stato WHERE FW8B_ID = @id", cn)
                cmd.Parameters.AddWithValue("@stato", If(wsMessageReply.IsOk, 1, -1))
                cmd.Parameters.AddWithValue("@id", wsMessageReply.Message.IDMESSAGGIOGE)
                Return cmd.ExecuteNonQuery() = 1
            End Using
        End Using
    End Function

End Class
