Imports Solradex.Framework.DAL
Imports Xunit

Public Class PageingHelperTests

    <Fact>
    Public Sub PageQueryTakesTopRowsAndReversesTheOrder()
        Dim sql As String = PageingHelper.PagedQueryString(10, 10, 3, "SELECT ID, NOME", "FROM CLIENTI", "WHERE ATTIVO = 1", "ORDER BY COGNOME, NOME DESC", "ID")
        Dim lines = sql.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal("SELECT TOP 30 ID, NOME", lines(2))
        Assert.Contains("ORDER BY COGNOME ASC, NOME DESC) AS FOO", sql)
        Assert.Contains("ORDER BY COGNOME DESC, NOME ASC) AS BAR", sql)
        Assert.EndsWith("ORDER BY COGNOME ASC, NOME DESC", sql.TrimEnd())
    End Sub

    <Fact>
    Public Sub TopValueCapsTheInnerQueryAndTheCount()
        Dim sql As String = PageingHelper.PagedQueryString(10, 10, 5, "SELECT ID", "FROM T", "", "", "ID", 25)
        Assert.Contains("SELECT TOP 25 ID", sql)
        Assert.Contains("ORDER BY ID ASC", sql)
        Assert.StartsWith("SELECT (CASE WHEN COUNT(*) > 25 THEN 25 ELSE COUNT(*) END) AS NUMRECORD", PageingHelper.QueryNumeroRecordDisponibili("FROM T", "", 25))
    End Sub

    <Fact>
    Public Sub MissingOrderByTakesTheDefaultOrder()
        Dim sql As String = PageingHelper.PagedQueryString(10, 10, 1, "SELECT ID", "FROM T", "", Nothing, "ID")
        Assert.Contains("ORDER BY ID ASC", sql)
    End Sub
End Class
