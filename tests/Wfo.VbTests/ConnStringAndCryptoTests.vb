Imports SolraDex.AlyCE.EventServices.Base
Imports Xunit

Public Class ConnStringAndCryptoTests

    Private Const Conn As String = "Data Source=127.0.0.1;Initial Catalog=DITTA1;User ID=sa;Password=pwd;Application Name=Alyante"

    <Fact>
    Public Sub PartsAreReadFromTheSqlConnectionStringAndTheAdoOneIsBuilt()
        Assert.Equal("127.0.0.1", ConnStringHelper.GetServerFromSqlConnection(Conn))
        Assert.Equal("DITTA1", ConnStringHelper.GetDatabaseFromSqlConnection(Conn))
        Assert.Equal("sa", ConnStringHelper.GetUsernameFromSqlConnection(Conn))
        Assert.Equal("pwd", ConnStringHelper.GetPasswordFromSqlConnection(Conn))
        Assert.Null(ConnStringHelper.GetPasswordFromSqlConnection("Data Source=x;Integrated Security=SSPI"))
        Assert.Equal("Provider=SQLOLEDB;server=127.0.0.1;uid=sa;pwd=pwd;database=DITTA1;OLE DB Services=-1",
                     ConnStringHelper.BuildADOConnectionFromSqlConnection(Conn))
    End Sub

    <Fact>
    Public Sub AdoConnectionWithoutPasswordIsRefused()
        Assert.Throws(Of InvalidOperationException)(Function() ConnStringHelper.BuildADOConnectionFromSqlConnection("Data Source=x;Initial Catalog=y;User ID=sa"))
    End Sub

    <Fact>
    Public Sub AdoConnectionWithoutUsernameKeepsThePasswordOutOfTheMessage()
        Dim ex = Assert.Throws(Of InvalidOperationException)(Function() ConnStringHelper.BuildADOConnectionFromSqlConnection("Data Source=x;Initial Catalog=y;Password=Segreto1"))
        Assert.DoesNotContain("Segreto1", ex.Message)
    End Sub

    <Fact>
    Public Sub PasswordStoredAsAsciiCodesIsRecovered()
        Assert.Equal("Abc", CryptoModule.RecuperaPassword("065098099"))
        Assert.True(CryptoModule.IsCrypted("065098099"))
        Assert.Equal("pwd1", CryptoModule.RecuperaPassword("pwd1"))
        Assert.False(CryptoModule.IsCrypted("pwd1"))
    End Sub

End Class
