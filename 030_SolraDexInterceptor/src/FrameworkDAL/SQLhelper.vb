Imports System.Data.SqlClient

' Solradex.Framework.DAL helpers used by the Interceptor (030, 037). The namespace belongs to part 167.
Namespace Global.Solradex.Framework.DAL

    ''' <summary>Accesso a una base dati SQL Server tramite stringa di connessione.</summary>
    Public Class SQLhelper

        Private ReadOnly _connectionString As String

        Public Sub New(ByVal connectionString As String)
            _connectionString = connectionString
        End Sub

        Public Function OpenConnection() As SqlConnection
            Dim cn As New SqlConnection(_connectionString)
            cn.Open()
            Return cn
        End Function

        Public Function GetStoredProcCommand(ByVal storedProcedureName As String) As SqlCommand
            Dim cmd As New SqlCommand(storedProcedureName)
            cmd.CommandType = CommandType.StoredProcedure
            Return cmd
        End Function

        Public Sub AddInParameter(ByVal cmd As SqlCommand, ByVal name As String, ByVal dbType As SqlDbType, ByVal value As Object)
            If Not name.StartsWith("@") Then name = "@" & name
            Dim p As SqlParameter = cmd.Parameters.Add(name, dbType)
            p.Direction = ParameterDirection.Input
            p.Value = If(value, DBNull.Value)
        End Sub

        Public Function ExecuteScalar(ByVal cmd As SqlCommand) As Object
            Using cn As SqlConnection = OpenConnection()
                cmd.Connection = cn
                Return cmd.ExecuteScalar()
            End Using
        End Function

    End Class

    ''' <summary>Accesso alla base dati indicata da ConnectionString (condiviso).</summary>
    Public NotInheritable Class DbHelper

        Private Sub New()
        End Sub

        Public Shared Property ConnectionString As String

        Public Shared Function ExecuteScalar(ByVal commandType As CommandType, ByVal commandText As String) As Object
            Using cn As New SqlConnection(ConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(commandText, cn)
                    cmd.CommandType = commandType
                    Return cmd.ExecuteScalar()
                End Using
            End Using
        End Function

        ''' <summary>Esegue il comando e restituisce il numero di righe interessate (050).</summary>
        Public Shared Function ExecuteNonQuery(ByVal commandType As CommandType, ByVal commandText As String) As Integer
            Using cn As New SqlConnection(ConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(commandText, cn)
                    cmd.CommandType = commandType
                    Return cmd.ExecuteNonQuery()
                End Using
            End Using
        End Function

        ''' <summary>Esegue la query e ne restituisce i risultati (050).</summary>
        Public Shared Function ExecuteDataSet(ByVal commandType As CommandType, ByVal commandText As String) As DataSet
            Using cn As New SqlConnection(ConnectionString)
                Using cmd As New SqlCommand(commandText, cn)
                    cmd.CommandType = commandType
                    Dim ds As New DataSet
                    Using da As New SqlDataAdapter(cmd)
                        da.Fill(ds)
                    End Using
                    Return ds
                End Using
            End Using
        End Function

        ''' <summary>Apre e chiude una connessione alla base dati: un errore di connessione esce come eccezione (050).</summary>
        Public Shared Sub TestDb()
            Using cn As New SqlConnection(ConnectionString)
                cn.Open()
            End Using
        End Sub

        ''' <summary>
        ''' True quando la base dati ha le tabelle del WorkFlow (FW8Y_ATTIVAZIONIWFO); False anche quando
        ''' non si riesce a verificarlo (050).
        ''' </summary>
        Public Shared ReadOnly Property HasWFO As Boolean
            Get
                Try
                    Return ExecuteScalar(CommandType.Text, "SELECT CASE WHEN OBJECT_ID('dbo.FW8Y_ATTIVAZIONIWFO', 'U') IS NULL THEN 0 ELSE 1 END") = 1
                Catch ex As Exception
                    Return False
                End Try
            End Get
        End Property

    End Class

End Namespace
