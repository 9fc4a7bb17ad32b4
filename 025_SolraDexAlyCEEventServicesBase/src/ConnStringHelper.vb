Imports System.Text

''' <summary>
''' Reads and rewrites semicolon-separated key=value connection strings by plain splitting on ';'
''' and then '='. There is no trimming and no quoting, so a pair whose value contains '=' splits
''' into more than two parts and is ignored. A key with a leading space, such as " Data Source",
''' does not match.
''' </summary>
Public Class ConnStringHelper

#Region "parts of ADO.NET connection string"

    ''' <summary>
    ''' Server SQL
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared SqlServer As String = "Data Source"

    ''' <summary>
    ''' Database
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared SqlDatabase As String = "Initial Catalog"

    ''' <summary>
    ''' Username
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared SqlUsername As String = "User ID"

    ''' <summary>
    ''' Password
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared SqlPassword As String = "Password"

#End Region

#Region "valori estratti da connection string"

    ''' <summary>
    ''' Estrae dalla connection string il parametro server
    ''' </summary>
    ''' <returns>Null se non tovato</returns>
    ''' <remarks></remarks>
    Public Shared Function GetServerFromSqlConnection(ByVal connString As String)

        If String.IsNullOrEmpty(connString) Then Throw New ArgumentNullException("connString")

        ' The key text comes from the shared field SqlServer and the lookup ignores case; a
        ' connection string without that key returns Nothing rather than throwing.
        Return CStr(GetElementFromSqlConnection(connString, SqlServer))
    End Function

    ''' <summary>
    ''' Estrae dalla connection string il parametro database
    ''' </summary>
    ''' <returns>Null se non tovato</returns>
    ''' <remarks></remarks>
    Public Shared Function GetDatabaseFromSqlConnection(ByVal connString As String)

        If String.IsNullOrEmpty(connString) Then Throw New ArgumentNullException("connString")

        ' Same lookup as the server getter, using the Initial Catalog key.
        Return CStr(GetElementFromSqlConnection(connString, SqlDatabase))
    End Function

    ''' <summary>
    ''' Estrae dalla connection string il parametro username
    ''' </summary>
    ''' <returns>Null se non tovato</returns>
    ''' <remarks></remarks>
    Public Shared Function GetUsernameFromSqlConnection(ByVal connString As String)

        If String.IsNullOrEmpty(connString) Then Throw New ArgumentNullException("connString")

        Return CStr(GetElementFromSqlConnection(connString, SqlUsername))
    End Function

    ''' <summary>
    ''' Estrae dalla connection string il parametro password
    ''' </summary>
    ''' <returns>Null se non tovato</returns>
    ''' <remarks></remarks>
    Public Shared Function GetPasswordFromSqlConnection(ByVal connString As String)

        If String.IsNullOrEmpty(connString) Then Throw New ArgumentNullException("connString")

        Return CStr(GetElementFromSqlConnection(connString, SqlPassword))
    End Function

#End Region

    ''' <summary>
    ''' Cerca all'interno di connection string il parametro specificato
    ''' </summary>
    ''' <param name="connString"></param>
    ''' <param name="element">server, database, user o password</param>
    ''' <returns>Null se non trovato oppue il valore</returns>
    ''' <remarks></remarks>
    Private Shared Function GetElementFromSqlConnection(ByVal connString As String, ByVal element As String)

        If String.IsNullOrEmpty(connString) Then Throw New ArgumentNullException("connString")
        If String.IsNullOrEmpty(element) Then Throw New ArgumentNullException("element")

        ' Each ';' segment is split on '=', its key is compared to element ignoring case, and its
        ' value is selected. SingleOrDefault gives Nothing when no segment matches and throws
        ' InvalidOperationException when the key appears twice, as in "User ID=a;user id=b".
        Return ( _
            From x In connString.Split(";".ToCharArray()) _
            Let token = x.Split("=".ToCharArray()) Where If(token.Any() AndAlso token.Count() <> 2, False, String.Equals(token(0), element, StringComparison.InvariantCultureIgnoreCase)) _
            Select token(1) _
            ).SingleOrDefault()
    End Function

    ''' <summary>
    ''' Costruisce la connection string per ADO.NET.
    ''' </summary>
    ''' <param name="connString"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function BuildADOConnectionFromSqlConnection(ByVal connString As String)

        ' Example: "Data Source=srv;Initial Catalog=db;User ID=u;Password=p" becomes
        ' "Provider=SQLOLEDB;server=srv;uid=u;pwd=p;database=db;OLE DB Services=-1".
        If String.IsNullOrEmpty(connString) Then Throw New ArgumentNullException("connString")

        Dim kd = connString.Split(";".ToCharArray())
        Dim server As String = Nothing
        Dim database As String = Nothing
        Dim user As String = Nothing
        Dim pwd As String = Nothing
        ' Segments without exactly one '=' are skipped; when a key repeats, the later value
        ' overwrites the earlier one.
        For Each token In kd
            Dim x = token.Split("=".ToCharArray())
            If x.Length = 2 Then
                If String.Equals(SqlServer, x(0), StringComparison.InvariantCultureIgnoreCase) Then
                    server = x(1)
                ElseIf String.Equals(SqlDatabase, x(0), StringComparison.CurrentCultureIgnoreCase) Then
                    database = x(1)
                ElseIf String.Equals(SqlUsername, x(0), StringComparison.CurrentCultureIgnoreCase) Then
                    user = x(1)
                ElseIf String.Equals(SqlPassword, x(0), StringComparison.CurrentCultureIgnoreCase) Then
                    pwd = x(1)
                End If
            End If
        Next

        ' All four parts are mandatory, checked in the order server, database, user, password; the
        ' first one missing or empty stops the build with InvalidOperationException.
        If String.IsNullOrEmpty(server) Then Throw New InvalidOperationException("Expected NOT NULL Server name from connection string")

        If String.IsNullOrEmpty(database) Then Throw New InvalidOperationException("Expected NOT NULL Database name from connection string")

        If String.IsNullOrEmpty(user) Then Throw New InvalidOperationException("Expected NOT NULL Username from connection string")

        If String.IsNullOrEmpty(pwd) Then Throw New InvalidOperationException("Expected NOT NULL Password from connection string")


        Return String.Format("Provider=SQLOLEDB;server={0};uid={1};pwd={2};database={3};OLE DB Services=-1", _
            server, user, pwd, database)
    End Function

    ''' <summary>
    ''' Converts in the other direction, accepting either the short keys (server, uid, pwd,
    ''' database) or the long ones, and always emitting the long ones.
    ''' </summary>
    Public Shared Function BuildFromADODBConnection(connstring As String) As String
        ' The dictionary is sorted by key, so the output order is always Data Source, Initial
        ' Catalog, Password, User ID, whatever the input order.
        Dim kd As New Generic.SortedDictionary(Of String, String)

        Dim token = connstring.Split(";".ToCharArray())
        For Each ky In token
            Dim x = ky.Split("=".ToCharArray())
            If x.Length = 2 Then
                If "server".Equals(x(0), StringComparison.InvariantCultureIgnoreCase) OrElse "Data Source".Equals(x(0), StringComparison.InvariantCultureIgnoreCase) Then
                    ' Add is used rather than the indexer, so if both server and Data Source
                    ' appear, or either one repeats, Add throws ArgumentException.
                    kd.Add("Data Source", x(1))
                ElseIf "uid".Equals(x(0), StringComparison.CurrentCultureIgnoreCase) OrElse "User ID".Equals(x(0), StringComparison.CurrentCultureIgnoreCase) Then
                    kd.Add("User ID", x(1))
                ElseIf "pwd".Equals(x(0), StringComparison.CurrentCultureIgnoreCase) OrElse "Password".Equals(x(0), StringComparison.CurrentCultureIgnoreCase) Then
                    ' A password longer than 16 characters is dropped, and the result then has no
                    ' Password entry at all rather than failing.
                    If x(1).Length <= 16 Then
                        kd.Add("Password", x(1))
                    End If
                ElseIf "database".Equals(x(0), StringComparison.CurrentCultureIgnoreCase) OrElse "Initial Catalog".Equals(x(0), StringComparison.CurrentCultureIgnoreCase) Then
                    kd.Add("Initial Catalog", x(1))
                End If
            End If
        Next

        ' Each pair is written as key=value followed by ';', so the result ends with ';'. An input
        ' with no recognized keys yields an empty string.
        Dim sb As New StringBuilder
        For Each ky In kd
            sb.AppendFormat("{0}={1};", ky.Key, ky.Value)
        Next
        Return sb.ToString
    End Function

End Class
