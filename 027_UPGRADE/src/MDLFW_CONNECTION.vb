' Keeps one shared SQL Server connection in Gcon_Connect, with a connection string built from
' SaWorkstation, SaLogin and SaPassword and an optional catalog. OpenConnection creates and opens
' that connection only when none exists, and CloseConnection closes and clears it. The two test
' functions and GetDefaultDataPath pair an open with a close, so a shared connection that was
' already open before they run is closed by them too. IsTMSdatabase opens and closes a connection
' of its own and leaves the shared one alone.
Option Compare Text
Option Explicit On

Imports System
Imports System.Data.SqlClient
Imports System.Data.OleDb

Module MDLFW_CONNECTION
    ''' <summary>
    ''' Shared by every caller of the module. Nothing means closed, and OpenConnection checks only
    ''' for Nothing, not the connection state.
    ''' </summary>
    Public Gcon_Connect As SqlConnection

    Public Function OpenConnection(ByVal withErrorMessage As Boolean, Optional ByVal vDatabase As String = "") As Boolean
        On Error GoTo errorHand

        Dim errMsg As String
        Dim boolErr As Boolean
        Dim errStyle As MsgBoxStyle
        Dim sStrConn As String

        ' When a connection object already exists, nothing is opened and the result stays at its
        ' default of False, with no message shown.
        If Gcon_Connect Is Nothing Then
            sStrConn = GetStrConnection(vDatabase)
            If NVL(sStrConn, "") = "" Then
                errStyle = vbCritical
                errMsg = "Stringa di connessione non definita"
                boolErr = True
                OpenConnection = False
            Else
                Gcon_Connect = New SqlConnection(sStrConn)
                Gcon_Connect.Open()
                OpenConnection = True
            End If

        End If
        ' Only the empty-string case sets boolErr. A failed Open goes to errorHand instead and
        ' shows its own message there.
        If (withErrorMessage And boolErr) Then
            MsgBox(errMsg, errStyle, "Avviso su connessione al server")
        End If
        Exit Function
errorHand:
        ' Any failure while building or opening lands here. CloseConnection drops the half-opened
        ' object so the next OpenConnection call starts from Nothing and tries again, rather than
        ' skipping the open.
        OpenConnection = False
        If (withErrorMessage) Then
            MsgBox("Impossibile connettersi al server selezionato." _
                   & "Errore: Numero: " _
                   & Err().Number & " Descrizione: " & Err().Description, vbCritical + vbOKOnly, _
                   "Errore in fase di connessione al server SQL.")
        End If
        CloseConnection()
        Err.Clear()
    End Function

    Public Function TestConnessione(ByVal withErrorMessage As Boolean) As Boolean
        Dim result As Boolean
        result = OpenConnection(withErrorMessage)
        CloseConnection()
        Return result
    End Function

    Public Function TestConnessioneDB(ByVal withErrorMessage As Boolean, ByVal vDatabase As String) As Boolean
        Dim result As Boolean
        result = OpenConnection(withErrorMessage, vDatabase)
        CloseConnection()
        Return result
    End Function

    Public Sub CloseConnection()
        On Error Resume Next
        If (Not (Gcon_Connect Is Nothing)) Then
            Gcon_Connect.Close()
            Gcon_Connect = Nothing
        End If
        Err.Clear()
    End Sub

    Public Function GetDefaultDataPath() As String
        On Error GoTo errorHand

        ' If the open fails, the function exits with its default result Nothing, not an empty
        ' string.
        If Not OpenConnection(False) Then Exit Function

        Dim cmd As SqlCommand
        Dim rs As SqlDataReader
        Dim sPath As String
        Dim sSql As String = " SELECT FILENAME  "
        sSql = sSql & " FROM master..sysdatabases  "
        sSql = sSql & " WHERE name LIKE 'MASTER' "

        cmd = New SqlCommand(sSql, Gcon_Connect)
        rs = cmd.ExecuteReader()

        Dim result As String = ""
        If rs.Read Then
            ' Keeps the text before the last backslash of the master database file. For example,
            ' with "C:\Data\master.mdf" InStrRev returns 8, and Substring(0, 7) gives "C:\Data".
            sPath = rs("FILENAME").ToString.Substring(0, InStrRev(rs("FILENAME").ToString, "\", -1, CompareMethod.Text) - 1)
            result = sPath
        End If
        CloseConnection()
        Return result
errorHand:
        CloseConnection()
        Return ""
    End Function

    Private Function GetStrConnection(Optional ByVal vDatabase As String = "") As String
        ' Without a database name, the Initial Catalog key is left out, so SQL Server connects to
        ' the login's default database.
        If vDatabase = "" Then
            Return "Data Source=" & SaWorkstation & ";User ID=" & SaLogin & ";Password=" & SaPassword & ";"
        Else
            Return "Data Source=" & SaWorkstation & ";Initial Catalog=" & vDatabase & ";User ID=" & SaLogin & ";Password=" & SaPassword & ";"
        End If
    End Function

    Public Function IsTMSdatabase(ByVal vDatabase As String) As Boolean
        On Error GoTo err

        Dim cmd As SqlCommand
        ' Works on its own connection, so checking another database does not replace or close
        ' Gcon_Connect.
        Dim sStrConn As String = GetStrConnection(vDatabase)
        Dim cn As New SqlConnection(sStrConn)
        cn.Open()
        Dim rs As SqlDataReader
        Dim sSql As String = " SELECT TOP 1 1  "
        sSql = sSql & "  FROM sys.Tables "
        sSql = sSql & " WHERE name = 'FW14_OBJSCRIPT' "
        cmd = New SqlCommand(sSql, cn)
        rs = cmd.ExecuteReader()
        ' Read is True only when the query returns a row, that is when a table named
        ' FW14_OBJSCRIPT exists in the given database.
        Dim result As Boolean = rs.Read
        rs.Close()
        rs = Nothing
        cn.Close()
        cn = Nothing
        Return result
err:
        ' A missing database or a refused login also ends here, so it reports False just like a
        ' database without the table.
        If cn IsNot Nothing Then cn.Dispose()
        Return False
    End Function
End Module
