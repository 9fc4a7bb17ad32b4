Imports System.Web.Services.Protocols
Imports TeamPortalServiceClient
Imports TeamPortalServiceClient.wsSendMessageToTP
Imports Xunit

Public Class TeamPortalServiceClientTests
    Private Const Types As String = "http://www.solradex.com/types/"

    <Fact>
    Public Sub Notifica_SendsHeaderAndParametersAndReadsTheAnswer()
        Using s As New SoapListener(Function(b) SoapListener.Envelope("<t:notifica_result xmlns:t=""" & Types & """><t:result><t:status>0</t:status><t:message>accodato</t:message><t:id>812</t:id></t:result></t:notifica_result>"))
            Dim ws As New notifiche_TeamService With {.Url = s.Address}
            ws.HeadersValue = New Headers With {.username = "tpuser", .password = "tppwd"}
            Dim r = ws.notifica(7, 2, "Oggetto", "Corpo", "anna;bruno", "PRG", True, "mittente", Nothing, Nothing, "k=v", "da", "a")
            Assert.Equal(0, r.status)
            Assert.Equal("accodato", r.message)
            Assert.Equal(812, r.id)
            Dim req = s.LastRequest
            Assert.Matches("<username>tpuser</username>\s*<password>tppwd</password>", req)
            Assert.Contains("<procedura>7</procedura>", req)
            Assert.Contains("<destinatari>anna;bruno</destinatari>", req)
            Assert.Contains("<azione>true</azione>", req)
            Assert.Matches("<tipoEsterno xsi:nil=""true""\s*/>", req)
        End Using
    End Sub

    <Fact>
    Public Sub Notifica_FaultRaisesSoapException()
        Using s As New SoapListener(Function(b) SoapListener.Fault("credenziali non valide"))
            Dim ws As New notifiche_TeamService With {.Url = s.Address}
            Dim ex = Assert.ThrowsAny(Of SoapException)(Function() ws.notifica(1, 1, "o", "c", "d", "p", False, "m", "", "", "", "", ""))
            Assert.Contains("credenziali non valide", ex.Message)
        End Using
    End Sub

    <Fact>
    Public Sub BuildFromRow_MapsColumnsAndLeavesNullsEmpty()
        Dim t As New DataTable()
        For Each c In {"IDMESSAGGIOGE", "PROCEDURA", "PROGRAMMA", "AZIONE", "MITTENTE", "TIPO", "TIPOESTERNO", "OGGETTO", "CORPO", "PARAMETRI", "DA", "A", "DESTINATARI"}
            t.Columns.Add(c, GetType(Object))
        Next
        Dim row = t.Rows.Add(41, 3, DBNull.Value, 1, "sys", "7", DBNull.Value, "Ogg", "Corpo", DBNull.Value, DBNull.Value, DBNull.Value, "anna")
        Dim p = TpWsParamCall.BuildFromRow(row)
        Assert.Equal(41, p.IDMESSAGGIOGE)
        Assert.Equal(3, p.PROCEDURA)
        Assert.Equal(7, p.TIPO)
        Assert.Null(p.PROGRAMMA)
        Assert.Equal("anna", p.DESTINATARI)
        t.Rows(0)("IDMESSAGGIOGE") = DBNull.Value
        Assert.ThrowsAny(Of Exception)(Function() TpWsParamCall.BuildFromRow(t.Rows(0)))
    End Sub
End Class
