''' <summary>
''' Holds one message to be sent to the portal. BuildFromRow fills it column by column from a
''' DataRow, and ToString prints it as a flat list of name and value pairs. Every numeric field
''' except the id is nullable, so a database NULL stays distinct from zero.
''' </summary>
Public Class TpWsParamCall

    Public Property IDMESSAGGIOGE As Integer
    Public Property PROCEDURA As Integer?
    Public Property PROGRAMMA As String
    Public Property AZIONE As Integer?
    Public Property MITTENTE As String
    Public Property TIPO As Integer?
    Public Property TIPOESTERNO As String
    Public Property OGGETTO As String
    Public Property CORPO As String
    Public Property PARAMETRI As String
    Public Property DA As String
    Public Property A As String
    Public Property DESTINATARI As String


    ''' <summary>
    ''' The row's table must contain every column named here, or IsNull and Item throw. A NULL
    ''' column is skipped, which leaves its property as Nothing.
    ''' </summary>
    Public Shared Function BuildFromRow(ByVal row As DataRow) As TpWsParamCall
        Dim ret As New TpWsParamCall
        ' The id is read without a NULL check, so a NULL id makes Convert.ToInt32 throw on DBNull.
        ret.IDMESSAGGIOGE = Convert.ToInt32(row.Item("IDMESSAGGIOGE"))
        If Not row.IsNull("PROCEDURA") Then
            ret.PROCEDURA = Convert.ToInt32(row.Item("PROCEDURA"))
        End If

        If Not row.IsNull("PROGRAMMA") Then
            ret.PROGRAMMA = Convert.ToString(row.Item("PROGRAMMA"))
        End If


        If Not row.IsNull("AZIONE") Then
            ret.AZIONE = Convert.ToInt32(row.Item("AZIONE"))
        End If

        If Not row.IsNull("MITTENTE") Then
            ret.MITTENTE = Convert.ToString(row.Item("MITTENTE"))
        End If

        If Not row.IsNull("TIPO") Then
            ' TIPO is converted to text first, so a column stored as a string works: "7" becomes
            ' 7. CInt rounds "2.5" to 2 with banker's rounding and throws on non-numeric text.
            ret.TIPO = CInt(Convert.ToString(row.Item("TIPO")))
        End If

        If Not row.IsNull("TIPOESTERNO") Then
            ret.TIPOESTERNO = Convert.ToString(row.Item("TIPOESTERNO"))
        End If

        If Not row.IsNull("OGGETTO") Then
            ret.OGGETTO = Convert.ToString(row.Item("OGGETTO"))
        End If

        If Not row.IsNull("CORPO") Then
            ret.CORPO = Convert.ToString(row.Item("CORPO"))
        End If

        If Not row.IsNull("PARAMETRI") Then
            ret.PARAMETRI = Convert.ToString(row.Item("PARAMETRI"))
        End If

        If Not row.IsNull("DA") Then
            ret.DA = Convert.ToString(row.Item("DA"))
        End If

        If Not row.IsNull("A") Then
            ret.A = Convert.ToString(row.Item("A"))
        End If

        If Not row.IsNull("DESTINATARI") Then
            ret.DESTINATARI = Convert.ToString(row.Item("DESTINATARI"))
        End If

        Return ret
    End Function

    Public Overrides Function ToString() As String
        ' Nothing values format as empty text, so a message without PROCEDURA prints "PROCEDURA: ,
        ' ".
        Return String.Format("IDMESSAGGIOGE: {0}, " &
                             "PROCEDURA: {1}, " &
                             "PROGRAMMA: {2}, " &
                             "AZIONE: {3}, " &
                             "MITTENTE: {4}, " &
                             "TIPO: {5}, " &
                             "TIPOESTERNO: {6}, " &
                             "OGGETTO: {7}, " &
                             "CORPO: {8}, " &
                             "PARAMETRI: {9}, " &
                             "DA: {10}, " &
                             "A: {11}, " &
                             "DESTINATARI: {12}",
                         IDMESSAGGIOGE, PROCEDURA, PROGRAMMA, AZIONE, MITTENTE, TIPO, TIPOESTERNO, OGGETTO, CORPO, PARAMETRI, DA, A, DESTINATARI
                        )
    End Function

End Class
