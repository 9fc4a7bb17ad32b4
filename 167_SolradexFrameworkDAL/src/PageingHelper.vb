''' <summary>Classe che contiene tutte le query per gestione paging sql</summary>
Public Class PageingHelper

    ''' <summary>Genera una stringa di query che effettua il paging del risultato</summary>
    ''' <param name="SelectedRows">Numero delle righe da ritornare</param>
    ''' <param name="PageRows">Numero delle righe per pagina</param>
    ''' <param name="PageNumber">Numero della pagina</param>
    ''' <param name="QuerySqlSELECTPart">Parte SELECT della query .. 'SELECT ID, ....'</param>
    ''' <param name="QuerySqlFROMPart">Parte FROM e tutti le join 'FROM TABELLA'</param>
    ''' <param name="QuerySqlWHEREPart">Comprende tutte le condizioni inclusa la parola 'WHERE'</param>
    ''' <param name="QuerySqlORDERPart">Comprende tutti gli ordinamenti inclusa la parola 'ORDER BY' ',' è il separatore di ordinamento 'ORDER BY COGNOME ASC, NOME DESC'</param>
    ''' <param name="DefaultOrderField">Nome del campo che identifica un univoco del record</param>
    ''' <returns>Una query SQL formattatta in modo tale da effettuare il paging del risultato</returns>
    Shared Function PagedQueryString(ByVal SelectedRows As Integer, ByVal PageRows As Integer, ByVal PageNumber As Long, _
                                     ByVal QuerySqlSELECTPart As String, ByVal QuerySqlFROMPart As String, ByVal QuerySqlWHEREPart As String, _
                                     ByVal QuerySqlORDERPart As String, ByVal DefaultOrderField As String, _
                                     Optional ByVal QuerySqltopVALUE As Integer = 0) As String

        Dim sSql As New Text.StringBuilder
        Dim sOrderBy As String
        Dim sOrderByR As String
        Dim Top As Long = 0

        Dim splitQuerySqlSELECTPart As String = QuerySqlSELECTPart.Trim(" "c).Substring(7)
        Dim splitOrderBy As String()

        Dim intOrd, i As Integer

        sOrderBy = QuerySqlORDERPart

        If String.IsNullOrEmpty(sOrderBy) Then
            If String.IsNullOrEmpty(DefaultOrderField) Then
                sOrderBy = "ORDER BY 1 ASC "
                PageNumber = 1
            Else
                sOrderBy = "ORDER BY " & DefaultOrderField & " ASC "
            End If
        Else
            splitOrderBy = sOrderBy.Split(","c)

            For intOrd = 0 To splitOrderBy.Length - 1
                If Not splitOrderBy(intOrd).Contains(" ASC") And Not splitOrderBy(intOrd).Contains(" DESC") Then
                    splitOrderBy(intOrd) = splitOrderBy(intOrd) & " ASC"
                End If
            Next

            sOrderBy = splitOrderBy(0)
            If splitOrderBy.Length > 1 Then
                For i = 1 To splitOrderBy.Length - 1
                    sOrderBy = sOrderBy & "," & splitOrderBy(i)
                Next
            End If

        End If

        sOrderByR = sOrderBy.Replace(" DESC", "XXZZXX")
        sOrderByR = sOrderByR.Replace(" ASC", " DESC")
        sOrderByR = sOrderByR.Replace("XXZZXX", " ASC")

        sSql = New Text.StringBuilder
        sSql.AppendLine("SELECT * FROM (")
        sSql.Append(" SELECT TOP ")
        sSql.Append(SelectedRows.ToString)
        sSql.AppendLine(" * FROM (")
        sSql.Append("SELECT TOP ")

        If QuerySqltopVALUE > 0 Then
            If (PageRows * PageNumber) > QuerySqltopVALUE Then
                Top = QuerySqltopVALUE
            Else
                Top = PageRows * PageNumber
            End If
        Else
            Top = PageRows * PageNumber
        End If
        sSql.Append(Top.ToString)
        sSql.Append(" ")
        sSql.AppendLine(splitQuerySqlSELECTPart)
        sSql.AppendLine(QuerySqlFROMPart)
        sSql.AppendLine(QuerySqlWHEREPart)
        sSql.Append(sOrderBy)
        sSql.AppendLine(") AS FOO ")
        sSql.Append(sOrderByR)
        sSql.AppendLine(") AS BAR ")
        sSql.AppendLine(sOrderBy)

        Return sSql.ToString

    End Function

    ''' <summary>Genera una stringa per ricavare il numero totale delle righe</summary>
    ''' <param name="QuerySqlFROMPart">Parte FROM e tutti le join 'FROM TABELLA'</param>
    ''' <param name="QuerySqlWHEREPart">Comprende tutte le condizioni inclusa la parola 'WHERE'</param>
    ''' <returns>Una query SQL formattatta in modo tale da effettuare ricavare il numero totale delle righe</returns>
    Shared Function QueryNumeroRecordDisponibili(ByVal QuerySqlFROMPart As String, ByVal QuerySqlWHEREPart As String, _
                                                 Optional ByVal QuerySqltopVALUE As Integer = 0) As String

        Dim sSql As New Text.StringBuilder

        If QuerySqltopVALUE > 0 Then
            sSql.Append("SELECT (CASE WHEN COUNT(*) > ")
            sSql.Append(QuerySqltopVALUE.ToString)
            sSql.Append(" THEN ")
            sSql.Append(QuerySqltopVALUE.ToString)
            sSql.Append(" ELSE COUNT(*) END) AS NUMRECORD ")
        Else
            sSql.Append("SELECT (COUNT(*)) AS NUMRECORD ")
        End If

        sSql.AppendLine(QuerySqlFROMPart)
        sSql.AppendLine(QuerySqlWHEREPart)

        Return sSql.ToString

    End Function

    ''' <summary>Genera una stringa per ricavare il numero totale di pagine disponibili</summary>
    ''' <param name="PageRows">Numero delle righe per pagina</param>
    ''' <param name="QuerySqlFROMPart">Parte FROM e tutti le join 'FROM TABELLA'</param>
    ''' <param name="QuerySqlWHEREPart">Comprende tutte le condizioni inclusa la parola 'WHERE'</param>
    ''' <returns>Una query SQL formattatta in modo tale da effettuare ricavare il numero totale di pagine disponibili</returns>
    Shared Function QueryNumeroPagineDisponibili(ByVal PageRows As Integer, ByVal QuerySqlFROMPart As String, _
                                                 ByVal QuerySqlWHEREPart As String) As String

        Dim sSql As New Text.StringBuilder

        sSql.Append("SELECT CEILING((CAST(COUNT(*) as decimal(10,1))/")
        sSql.Append(PageRows)
        sSql.AppendLine(")) AS NUMPAGE ")
        sSql.AppendLine(QuerySqlFROMPart)
        sSql.AppendLine(QuerySqlWHEREPart)

        Return sSql.ToString

    End Function

    ''' <summary>Genera una stringa di query per ricavare il numero totale di pagine disponibili, restituisce il numero totale delle righe e delle righe nell'ultima pagina</summary>
    ''' <param name="PageRows">Numero delle righe per pagina</param>
    ''' <param name="QuerySqlFROMPart">Parte FROM e tutti le join 'FROM TABELLA'</param>
    ''' <param name="QuerySqlWHEREPart">Comprende tutte le condizioni inclusa la parola 'WHERE'</param>
    ''' <returns>Una query SQL formattatta in modo tale da effettuare ricavare il numero totale di pagine disponibili</returns>
    Shared Function QueryPageingInfo(ByVal PageRows As Integer, ByVal QuerySqlFROMPart As String, _
                                     ByVal QuerySqlWHEREPart As String) As String

        Dim sSql As New Text.StringBuilder

        sSql.Append("SELECT CEILING((CAST(COUNT(*) as decimal(10,1))/")
        sSql.Append(PageRows)
        sSql.AppendLine(")) AS NUMPAGES, ")
        sSql.AppendLine("COUNT(*) AS NUMRIGHE, ")
        sSql.Append("(COUNT(*) - ((CEILING((CAST(COUNT(*) as decimal(10,1))/")
        sSql.Append(PageRows)
        sSql.Append("))-1)*")
        sSql.Append(PageRows)
        sSql.AppendLine(")) AS RESTO")
        sSql.AppendLine(QuerySqlFROMPart)
        sSql.AppendLine(QuerySqlWHEREPart)

        Return sSql.ToString

    End Function

End Class
