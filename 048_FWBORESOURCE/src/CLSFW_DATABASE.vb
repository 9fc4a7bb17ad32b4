' Wraps an ADO.NET connection built from a provider factory chosen by the driver setting. The
' constructor resolves the factory and creates an unopened connection; Open then assigns the
' connection string, building a SQL Server one from server, database and credentials when none was
' set. BeginTransaction, CommitTransaction and RollbackTransaction share one transaction field,
' and GetCommand creates commands on the same connection. The calls must run in order: set
' parameters, Open, optionally begin a transaction, create commands, commit or roll back, Close;
' Dispose releases the transaction and connection.
Imports System.Data.Common


Friend Class CLSFW_DATABASE
    Inherits CLSFW_BASE


    Private pServer As String
    ''' <summary>
    ''' Defaults to SQL Server so that the constructor's SetDriver call has a provider to resolve.
    ''' </summary>
    Private pDriver As CLSFW_PUBLICENUM.EnumDataBaseDriver = CLSFW_PUBLICENUM.EnumDataBaseDriver.SQLSERVER
    Private pUsername As String
    Private pPassword As String
    Private pDatabase As String
    Private pIsConnected As Boolean

    Private pConnectionString As String

    Private ProvFactory As DbProviderFactory
    Private DbConnection As DbConnection
    Private DbTransaction As DbTransaction

    ''' <summary>
    ''' SetDriver indexes this array with the numeric value of pDriver, so each driver's enum value
    ''' must equal the position of its provider name here.
    ''' </summary>
    Private DBDriverString() As String = New String() {"System.Data.SqlClient", "System.Data.OleDb", "System.Data.Odbc", "System.Data.OracleClient"}

    Public Property Server() As String
        Set(ByVal value As String)
            pServer = value
        End Set
        Get
            Server = pServer
        End Get
    End Property
    ''' <summary>
    ''' Only SQLSERVER passes the Select; any other value throws before anything changes. A change
    ''' is also refused while connected, because SetDriver replaces DbConnection with a new,
    ''' unopened one.
    ''' </summary>
    Public Property Driver() As CLSFW_PUBLICENUM.EnumDataBaseDriver
        Protected Friend Set(ByVal value As CLSFW_PUBLICENUM.EnumDataBaseDriver)
            Select Case value
                Case CLSFW_PUBLICENUM.EnumDataBaseDriver.SQLSERVER
                Case Else
                    Throw New Exception("CLSFW_DATABASE: Driver non supportato")
            End Select

            If Not pIsConnected Then
                pDriver = value
                SetDriver()
            Else
                Throw New Exception("CLSFW_DATABASE: Connessione Attiva impossibile cambiare il driver")
            End If
        End Set
        Get
            Driver = pDriver
        End Get
    End Property
    Public Property Username() As String
        Set(ByVal value As String)
            pUsername = value
        End Set
        Get
            Username = pUsername
        End Get
    End Property
    Public Property Password() As String
        Set(ByVal value As String)
            pPassword = value
        End Set
        Get
            Password = pPassword
        End Get
    End Property
    Public Property Database() As String
        Set(ByVal value As String)
            pDatabase = value
        End Set
        Get
            Database = pDatabase
        End Get
    End Property
    Public ReadOnly Property IsConnected() As Boolean
        Get
            IsConnected = pIsConnected
        End Get
    End Property
    Public ReadOnly Property ConnectionString() As String
        Get
            ConnectionString = pConnectionString
        End Get
    End Property

#Region "METODI"

    ''' <summary>
    ''' A failure in SetDriver is discarded here, leaving DbConnection as Nothing, so the failure
    ''' only surfaces later, when Open uses the connection.
    ''' </summary>
    Public Sub New()
        Try
            SetDriver()
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' A string set here takes precedence: Open builds one from the parameters only while this is
    ''' empty or Nothing.
    ''' </summary>
    Public Sub SetConnectionString(ByVal ConnectionString As String)
        pConnectionString = ConnectionString
    End Sub
    ''' <summary>
    ''' The parameters take effect only if no connection string exists yet. For example, Open with
    ''' Server "A", then Close, then Server "B" and Open again: the stored string still names A
    ''' until SetConnectionString("") clears it.
    ''' </summary>
    Public Sub SetConnectionParameter(ByVal Server As String, ByVal Username As String, ByVal Password As String, ByVal Database As String)
        pServer = Server
        pUsername = Username
        pPassword = Password
        pDatabase = Database
    End Sub

    Public Overloads Sub Dispose()
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' The transaction is disposed before its connection, and an open connection is closed before
    ''' disposal. The Disposed check in the base class keeps a second call from touching the already
    ''' released objects.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disp As Boolean)

        If Not Disposed Then
            If disp Then
                If DbTransaction IsNot Nothing Then
                    DbTransaction.Dispose()
                End If
                If DbConnection IsNot Nothing Then
                    If DbConnection.State = ConnectionState.Open Then
                        DbConnection.Close()
                    End If
                    DbConnection.Dispose()
                End If

                DbTransaction = Nothing
                DbConnection = Nothing
                ProvFactory = Nothing
            End If
        End If
        MyBase.Dispose(disp)
    End Sub

    ''' <summary>
    ''' The string is built before the already-connected check, and pIsConnected is set only after
    ''' DbConnection.Open succeeds, so a failed open leaves the object closed and able to retry.
    ''' </summary>
    Public Sub Open()

        If pDriver = CLSFW_PUBLICENUM.EnumDataBaseDriver.SQLSERVER Then
            If pConnectionString = "" Then
                pConnectionString = GetSQLConnection()
            End If
        End If
        If pIsConnected Then Throw New Exception("CLSFW_DATABASE: Connessione già attiva")

        Try
            DbConnection.ConnectionString = pConnectionString
            DbConnection.Open()
            pIsConnected = True
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' The flag is cleared only after the provider's Close returns, so a failed close still reports
    ''' the connection as active.
    ''' </summary>
    Public Sub Close()
        If Not IsConnected Then Throw New Exception("CLSFW_DATABASE: Connessione non attiva")

        Try
            DbConnection.Close()
            pIsConnected = False
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Requires Open first; the new transaction replaces whatever DbTransaction held.
    ''' </summary>
    Public Sub BeginTransaction()
        If Not pIsConnected Then Throw New Exception("CLSFW_DATABASE: Nessuna connessione attiva")

        Try
            DbTransaction = DbConnection.BeginTransaction()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' The field is cleared only after a successful commit, so a failed commit leaves the
    ''' transaction in place for RollbackTransaction.
    ''' </summary>
    Public Sub CommitTransaction()
        If DbTransaction Is Nothing Then Throw New Exception("CLSFW_DATABASE: Nessuna transazione attiva")

        Try
            DbTransaction.Commit()
            DbTransaction = Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Sub RollbackTransaction()
        If DbTransaction Is Nothing Then Throw New Exception("CLSFW_DATABASE: Nessuna transazione attiva")

        Try
            DbTransaction.Rollback()
            DbTransaction = Nothing
        Catch ex As Exception
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' The command comes from the connection only; this method does not attach DbTransaction to it.
    ''' </summary>
    Public Function GetCommand() As DbCommand
        GetCommand = DbConnection.CreateCommand()
    End Function

    ''' <summary>
    ''' With PersistSecurityInfo True, SqlClient keeps the password in the connection's
    ''' ConnectionString after it opens. The builder quotes values that contain separators such as
    ''' ';', so a server or password containing them cannot split into extra keywords.
    ''' </summary>
    Private Function GetSQLConnection() As String
        Dim builder As New System.Data.SqlClient.SqlConnectionStringBuilder
        builder.PersistSecurityInfo = True
        builder.DataSource = pServer
        builder.InitialCatalog = pDatabase
        builder.Password = pPassword
        builder.UserID = pUsername

        GetSQLConnection = builder.ToString()
        builder.Clear()
        builder = Nothing
    End Function
    ''' <summary>
    ''' With pDriver SQLSERVER, the lookup resolves the invariant name "System.Data.SqlClient" and
    ''' creates an unopened connection with no connection string.
    ''' </summary>
    Private Sub SetDriver()
        ProvFactory = DbProviderFactories.GetFactory(DBDriverString(pDriver))
        DbConnection = ProvFactory.CreateConnection()
    End Sub

#End Region

    ''' <summary>
    ''' Status and StatusDescription read the code and text from the pStatus structure kept by the
    ''' base class.
    ''' </summary>
    Public Overloads Overrides ReadOnly Property Status As CLSFW_PUBLICENUM.EnumStatusType
        Get
            Status = pStatus.code
        End Get
    End Property
    Public Overloads Overrides ReadOnly Property StatusDescription As String
        Get
            StatusDescription = pStatus.description
        End Get
    End Property
End Class
