' Writes a run's log to a database, and optionally to message boxes, and exposes the run's
' counters and status through COM. A caller first runs Initialize to pass in the connection string
' and the company, user, entry and procedure fields. It then runs LogStart to insert the header
' row and receive its LogID, LogWrite for each message, LogEnd to close the header with a final
' status, and finally Terminate. Each database write opens the shared pDatabase connection, runs
' one procedure with parameters built by GetParameter, and closes the connection again in a
' Finally block. Initialize, LogWrite and LogEnd record failures in the status without rethrowing,
' while LogStart rethrows them when RaiseException is set.
Option Explicit On
Imports System.Windows.Forms
Imports FWBO_RESOURCE.CLSFW_PUBLICENUM
Imports System.Runtime.InteropServices

<ComClass(CLSFW_LOG.ClassId, CLSFW_LOG.InterfaceId, CLSFW_LOG.EventsId)> _
Public Class CLSFW_LOG
    Inherits CLSFW_BASE

    ' These  GUIDs provide the COM identity for this class 
    ' and its COM interfaces. If you change them, existing 
    ' clients will no longer be able to access the class.
    Public Const ClassId As String = "c84b9d0e-2a1b-42e4-abcd-9faab961ef81"
    Public Const InterfaceId As String = "e11af99d-70e2-432a-8bad-24fe3a3d1d63"
    Public Const EventsId As String = "920d83c0-2bd4-4791-a42f-fd7ea076330d"
#Region "MEMBERS & PROPERTIES"
    ''' <summary>
    ''' Each Write*Log method opens and closes this one connection per call; Dispose closes it if
    ''' still open and then releases it.
    ''' </summary>
    Private pDatabase As New CLSFW_DATABASE
    ''' <summary>
    ''' These counters are raised only by LogWrite, after a message went through without an
    ''' exception. Being private and never cleared in this class, they accumulate across
    ''' LogStart/LogEnd cycles on the same object.
    ''' </summary>
    Private pInformationCount As Integer = 0
    Private pWarningcount As Integer = 0
    Private pErrorCount As Integer = 0
    Private pTotalMessage As Integer = 0
    ''' <summary>
    ''' Starts at DATABASE and is overwritten by LogStart. MSGBOX skips every database write, NONE
    ''' still writes to the database but shows no boxes, and any other mode does both.
    ''' </summary>
    Private pLogType As LogModeType = LogModeType.DATABASE
    ''' <summary>
    ''' Filled from the return value of SPFW_LOGSTART and sent with every later SPFW_LOGWRITE and
    ''' SPFW_LOGEND call; it holds 0 until the first start call returns.
    ''' </summary>
    Private pLogID As Integer
    Private pMessageBoxTitle As String

    ''' <summary>
    ''' Set together by SetLogData during Initialize and passed unchanged to SPFW_LOGSTART as its
    ''' input parameters.
    ''' </summary>
    Private pCodAzienda As Integer
    Private pIDUtente As Integer
    Private pIDVoceTs As Integer
    Private pProcedura As String
    Private pPresidiato As Boolean
    ''' <summary>
    ''' Written by LogEnd, either as given or deduced from the error count, and sent to SPFW_LOGEND;
    ''' LogEnd overwrites any value preset through the public setter.
    ''' </summary>
    Private pStatusLog As LogStatus
    Private ReadOnly Property IsConnected() As Boolean
        Get
            Return pDatabase.IsConnected
        End Get
    End Property
    Public ReadOnly Property LogType() As LogModeType
        Get
            Return pLogType
        End Get
    End Property
    Public ReadOnly Property LogID() As Integer
        Get
            Return pLogID
        End Get
    End Property
    ''' <summary>
    ''' Fallback title for message boxes; a non-empty title passed to LogWrite takes precedence over
    ''' it.
    ''' </summary>
    Public Property MessageBoxTitle() As String
        Get
            Return pMessageBoxTitle
        End Get
        Set(ByVal value As String)
            pMessageBoxTitle = value
        End Set
    End Property
    Public ReadOnly Property TotalMessage() As Integer
        Get
            Return pTotalMessage
        End Get
    End Property
    Public ReadOnly Property InformationCount() As Integer
        Get
            Return pInformationCount
        End Get
    End Property
    Public ReadOnly Property WarningCount() As Integer
        Get
            Return pWarningcount
        End Get
    End Property
    Public ReadOnly Property ErrorCount() As Integer
        Get
            Return pErrorCount
        End Get
    End Property
    Public Property StatusLog() As LogStatus
        Get
            Return pStatusLog
        End Get
        Set(ByVal value As LogStatus)
            pStatusLog = value
        End Set
    End Property

#End Region

#Region "Construttori e Distruttori"
    Public Sub New()
        MyBase.New()

    End Sub
    ''' <summary>
    ''' Lets other classes in the assembly create a logger that follows their own exception mode.
    ''' </summary>
    Friend Sub New(ByVal pRaiseException As Boolean)
        MyBase.New()

        'Imposto la modalità di sollevazione delle eccezioni alla modalità corrente
        Me.RaiseException = pRaiseException

    End Sub
    'Gestione esplicita della chiusura dell'oggetto
    Protected Friend Overloads Sub Dispose()
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' Only the explicit path (disp True) touches pDatabase: an open connection is closed before
    ''' the object is disposed, and the field is then cleared. The base class runs its own cleanup
    ''' in every case; Terminate reaches this same code through Dispose(True).
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disp As Boolean)
        If Not Me.disposed Then
            If disp Then
                'Distruggo gli oggetti...
                If pDatabase IsNot Nothing Then
                    If pDatabase.IsConnected Then
                        pDatabase.Close()
                    End If
                    pDatabase.Dispose()
                End If

                '... e li setto ad oggetto vuoto
                pDatabase = Nothing

            End If
        End If

        ' Call base class
        MyBase.Dispose(disp)

    End Sub
#End Region

#Region "Metodi privati"
    ''' <summary>
    ''' Passes the string through unchanged, including the empty default from Initialize.
    ''' </summary>
    Private Sub SetConnectionString(ByVal NETConnectionString As String)
        pDatabase.SetConnectionString(NETConnectionString)
    End Sub
    ''' <summary>
    ''' The Catch rethrows as-is, so a failure from Open propagates out of the calling Write*Log
    ''' method before that method enters its own Try.
    ''' </summary>
    Private Sub OpenConnection()
        Try
            pDatabase.Open()
        Catch
            Throw
        End Try
    End Sub
    Private Sub CloseConnection()
        Try
            pDatabase.Close()
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub SetLogData(ByVal Company As Integer, ByVal User As Integer, Optional ByVal ApplicationID As Integer = 0, Optional ByVal Procedure As String = "", Optional ByVal Presidiato As Boolean = True)
        pCodAzienda = Company
        pIDUtente = User
        pIDVoceTs = ApplicationID
        pProcedura = Procedure
        pPresidiato = Presidiato
    End Sub
#End Region

#Region "API PUBBLICHE"
    ''' <summary>
    ''' ResetStatus runs first so the status afterwards reflects only this call; any failure is
    ''' recorded as ERRORE_SCONOSCIUTO and not rethrown. No database access happens here, so a bad
    ''' connection string surfaces only at LogStart.
    ''' </summary>
    Public Overloads Sub Initialize(ByVal CodAzienda As Integer, ByVal IDUtente As Integer, Optional ByVal IDVoceTs As Integer = 0, Optional ByVal Procedura As String = "", Optional ByVal Presidiato As Boolean = True, Optional ByVal NETConnectionString As String = "")
        Try
            'resetto lo stato interno
            Call ResetStatus()

            'Setto la stringa di connessione se passata come parametro
            SetConnectionString(NETConnectionString)

            'Setto i parametri di Log
            SetLogData(CodAzienda, IDUtente, IDVoceTs, Procedura, Presidiato)
        Catch ex As Exception
            SetStatus(EnumStatusType.ERRORE_SCONOSCIUTO, System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.Name & " : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " : " & ex.Message)
        End Try
    End Sub

    Public Overloads Sub Terminate()
        'Chiamo la dispose che si occupera di chiudere e pulire la classi
        Dispose(True)
    End Sub

    ''' <summary>
    ''' Returns pLogID even after a failure that was not rethrown, so callers need Status to tell a
    ''' valid ID from a stale one. In MSGBOX mode no header is written and the previous LogID comes
    ''' back unchanged.
    ''' </summary>
    Public Overloads Function LogStart(Optional ByVal LogType As LogModeType = LogModeType.DATABASE) As Integer
        'resetto lo stato interno
        Call Me.ResetStatus()

        'aggiorno la classe con le impostazioni di log 
        pLogType = LogType

        If Me.pLogType <> LogModeType.MSGBOX Then
            Try
                'Scrivo il log di inizio
                WriteStartLog()
            Catch ex As Exception
                SetStatus(EnumStatusType.ERRORE_SCONOSCIUTO, System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.Name & " : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " : " & ex.Message)
                If RaiseException Then
                    Throw New Exception("CLSFW_LOG: " & ex.Message)
                End If
            End Try
        End If

        'Ritorno il LogID per i successivi log
        Return Me.pLogID
    End Function

    ''' <summary>
    ''' Failures, including a missing connection, are only recorded in the status and never
    ''' rethrown.
    ''' </summary>
    Public Overloads Sub LogEnd(Optional ByVal LogStatus As LogStatus = LogStatus.LOG_STARTED)
        'resetto lo stato interno
        Call Me.ResetStatus()

        Try
            'scrivo sempre un log di fine in sincrono.. 
            If LogStatus = CLSFW_PUBLICENUM.LogStatus.LOG_STARTED Then
                'Se lo stato non è chiaro... lo deduco
                If pErrorCount > 0 Then
                    Me.pStatusLog = CLSFW_PUBLICENUM.LogStatus.LOG_ERROR
                Else
                    Me.pStatusLog = CLSFW_PUBLICENUM.LogStatus.LOG_COMPLETED
                End If
            Else
                Me.pStatusLog = LogStatus
            End If

            If Me.pLogType <> LogModeType.MSGBOX Then
                'scrittura su db
                WriteStopLog()
            End If

        Catch ex As Exception
            SetStatus(EnumStatusType.ERRORE_SCONOSCIUTO, System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.Name & " : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " : " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' In the default DATABASE mode each message is both stored and shown unless ExcludeMsgBox is
    ''' True; MessageBox.Show is modal, so the call waits until the user closes the box.
    ''' </summary>
    Public Overloads Sub LogWrite(ByVal MessageType As LogMessageType, ByVal Message As String, Optional ByVal Importante As Boolean = True, Optional ByVal ExcludeMsgBox As Boolean = False, Optional ByVal MessageBoxTitle As String = "")
        Try
            'resetto lo stato interno
            Call ResetStatus()

            If Me.pLogType <> LogModeType.MSGBOX Then
                'scrittura su db
                Me.WriteMessageLog(MessageType, Message, Importante)
            End If

            If Me.pLogType <> LogModeType.NONE Then
                If Not ExcludeMsgBox Then
                    'Apro una messagebox per segnalare l'errore sul video
                    Me.OpenMsgBox(MessageType, Message, MessageBoxTitle)
                End If
            End If

            ' These counters are reached only if the database write and the message box both
            ' returned without an exception; a failed write leaves all four counts unchanged and
            ' puts the error in Status.
            Select Case MessageType
                Case LogMessageType.TYPE_INFORMATION
                    pInformationCount += 1
                Case LogMessageType.TYPE_WARNING
                    pWarningcount += 1
                Case LogMessageType.TYPE_ERROR
                    pErrorCount += 1
            End Select
            ' Counts every message, including types other than the three counted above.
            pTotalMessage += 1
        Catch ex As Exception
            SetStatus(EnumStatusType.ERRORE_SCONOSCIUTO, System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.Name & " : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " : " & ex.Message)
        End Try
    End Sub

    'Stato 
    Public Overrides ReadOnly Property Status() As EnumStatusType
        Get
            Return pStatus.code
        End Get
    End Property
    Public Overrides ReadOnly Property StatusDescription() As String
        Get
            Return pStatus.description
        End Get
    End Property
#End Region

#Region "Metodi di scrittura dei log"
    ''' <summary>
    ''' Calls SPFW_LOGSTART as a stored procedure and reads its return value into pLogID; a result
    ''' below 1 is treated as failure.
    ''' </summary>
    Private Sub WriteStartLog()
        Dim Conn As System.Data.Common.DbCommand
        'Apro connessione
        Me.OpenConnection()
        'Verifico che connessione sia aperta
        If Not pDatabase.IsConnected Then
            SetStatus(EnumStatusType.NESSUNA_CONNESSIONE_AL_DB, System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.Name & " : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " : " & "Non connesso al database")
            Throw New Exception("CLSFW_LOG: Non connesso al database")

        Else
            'Creo il comando sulla connessione aperta
            Conn = pDatabase.GetCommand

            Try
                Conn.CommandType = CommandType.StoredProcedure
                Conn.CommandText = "SPFW_LOGSTART"

                Conn.Parameters.Add(Me.GetParameter("@CG18_DITTA", pCodAzienda, ParameterDirection.Input))
                Conn.Parameters.Add(Me.GetParameter("@FW07_UTENTE", pIDUtente, ParameterDirection.Input))
                Conn.Parameters.Add(Me.GetParameter("@FW50_IDVOCETS", pIDVoceTs, ParameterDirection.Input))
                Conn.Parameters.Add(Me.GetParameter("@PROCEDURA", pProcedura, ParameterDirection.Input))
                Conn.Parameters.Add(Me.GetParameter("@PRESIDIATO", pPresidiato, ParameterDirection.Input))
                ' The SqlDbType overload creates a typed parameter with no value; the ReturnValue
                ' direction lets the provider fill it from the procedure's RETURN during
                ' ExecuteNonQuery.
                Conn.Parameters.Add(Me.GetParameter("@ret", SqlDbType.Int, ParameterDirection.ReturnValue))

                'Eseguo
                Conn.ExecuteNonQuery()

                'Prelevo il valore di ritorno della procedura
                pLogID = CType(Conn.Parameters("@ret").Value, Integer)

                ' This Throw is caught by the Catch just below, which replaces the status with
                ' ERRORE_SCONOSCIUTO and prefixes the message a second time.
                If pLogID < 1 Then
                    'Solleva un'eccezione e non continua le successive istruzioni
                    SetStatus(EnumStatusType.IMPOSSIBILE_SCRIVERE_LOG_DI_TESTATA, System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.Name & " : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " : " & "Impossibile scrivere il log di testata")
                    Throw New Exception("CLSFW_LOG: Impossibile scrivere il log di testata")
                End If
            Catch ex As Exception
                SetStatus(EnumStatusType.ERRORE_SCONOSCIUTO, System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.Name & " : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " : " & ex.Message)
                Throw New Exception("CLSFW_LOG: " & ex.Message)
            Finally
                ' Runs on success and on failure, so the command is released and the connection
                ' closed whether or not the start succeeded.
                Conn.Dispose()
                CloseConnection()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Sends the final status for pLogID by running an EXECUTE statement as command text, binding
    ''' the parameters by name, rather than using the stored-procedure command type.
    ''' </summary>
    Private Sub WriteStopLog()
        Dim Conn As System.Data.Common.DbCommand

        OpenConnection()
        If Not pDatabase.IsConnected Then
            SetStatus(EnumStatusType.NESSUNA_CONNESSIONE_AL_DB, System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.Name & " : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " : " & "Non connesso al database")
            Throw New Exception("CLSFW_LOG: Non connesso al database")
        Else
            Conn = pDatabase.GetCommand

            Try
                Conn.CommandText = "EXECUTE SPFW_LOGEND @LogID, @LogStatus"
                Conn.Parameters.Add(Me.GetParameter("@LogID", pLogID, ParameterDirection.Input))
                Conn.Parameters.Add(Me.GetParameter("@LogStatus", pStatusLog, ParameterDirection.Input))
                Conn.ExecuteNonQuery()
            Catch ex As Exception
                SetStatus(EnumStatusType.ERRORE_SCONOSCIUTO, System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.Name & " : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " : " & ex.Message)
                Throw New Exception("CLSFW_LOG: " & ex.Message)
            Finally
                Conn.Dispose()
                CloseConnection()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Inserts one message row under pLogID; MessageType and Importante go through the object
    ''' overload of GetParameter.
    ''' </summary>
    Private Sub WriteMessageLog(ByVal MessageType As LogMessageType, ByVal Message As String, Optional ByVal Importante As Boolean = True)
        Dim Conn As System.Data.Common.DbCommand

        'Apro connessione
        OpenConnection()
        If Not pDatabase.IsConnected Then
            SetStatus(EnumStatusType.NESSUNA_CONNESSIONE_AL_DB, System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.Name & " : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " : " & "Non connesso al database")
            Throw New Exception("CLSFW_LOG: Non connesso al database")
        Else
            Conn = pDatabase.GetCommand
            Try
                Conn.CommandText = "EXECUTE SPFW_LOGWRITE @LogID, @IndTipoMessaggio, @Messaggio, @Importante"
                Conn.Parameters.Add(Me.GetParameter("@LogID", pLogID, ParameterDirection.Input))
                Conn.Parameters.Add(Me.GetParameter("@IndTipoMessaggio", MessageType, ParameterDirection.Input))
                Conn.Parameters.Add(Me.GetParameter("@Messaggio", Message, ParameterDirection.Input))
                Conn.Parameters.Add(Me.GetParameter("@Importante", Importante, ParameterDirection.Input))
                Conn.ExecuteNonQuery()
            Catch ex As Exception
                SetStatus(EnumStatusType.ERRORE_SCONOSCIUTO, System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.Name & " : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " : " & ex.Message)
                Throw New Exception("CLSFW_LOG: " & ex.Message)
            Finally
                Conn.Dispose()
                CloseConnection()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Title precedence is the argument, then MessageBoxTitle, then a fixed word for each type;
    ''' message types other than the three handled show nothing.
    ''' </summary>
    Private Sub OpenMsgBox(ByVal MessageType As LogMessageType, ByVal Message As String, Optional ByVal MsgBoxTitle As String = "")
        Dim Title As String

        If MsgBoxTitle <> "" Then
            Title = MsgBoxTitle
        Else
            Title = pMessageBoxTitle
        End If

        Select Case MessageType
            Case LogMessageType.TYPE_INFORMATION
                MessageBox.Show(Message, CStr(IIf(Title = "", "Informazione", Title)), MessageBoxButtons.OK, MessageBoxIcon.Information)

            Case LogMessageType.TYPE_WARNING
                MessageBox.Show(Message, CStr(IIf(Title = "", "Attenzione", Title)), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Case LogMessageType.TYPE_ERROR
                MessageBox.Show(Message, CStr(IIf(Title = "", "Errore", Title)), MessageBoxButtons.OK, MessageBoxIcon.Error)

            Case Else

        End Select
    End Sub
    ''' <summary>
    ''' Only SQL Server is supported: other drivers record DATABASE_DRIVER_NON_SUPPORTATO and throw,
    ''' which aborts the surrounding write. Overload resolution sends any value not typed as
    ''' SqlDbType here, including LogStatus and LogMessageType enum values.
    ''' </summary>
    Private Function GetParameter(ByVal Name As String, ByVal value As Object, Optional ByVal Direction As ParameterDirection = ParameterDirection.Input) As System.Data.Common.DbParameter

        If pDatabase.Driver = EnumDataBaseDriver.SQLSERVER Then
            Dim cmd As New SqlClient.SqlParameter(Name, value)
            cmd.Direction = Direction
            Return cmd
        Else
            SetStatus(EnumStatusType.DATABASE_DRIVER_NON_SUPPORTATO, System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.Name & " : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " : " & "Driver non supportato")
            Throw New Exception("CLSFW_LOG: Driver non supportato")
        End If
    End Function
    Private Function GetParameter(ByVal Name As String, ByVal type As SqlDbType, Optional ByVal Direction As ParameterDirection = ParameterDirection.Input) As System.Data.Common.DbParameter
        If pDatabase.Driver = EnumDataBaseDriver.SQLSERVER Then
            Dim cmd As New SqlClient.SqlParameter(Name, type)
            cmd.Direction = Direction
            Return cmd
        Else
            SetStatus(EnumStatusType.DATABASE_DRIVER_NON_SUPPORTATO, System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.Name & " : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " : " & "Driver non supportato")
            Throw New Exception("CLSFW_LOG: Driver non supportato")
        End If
    End Function
#End Region

End Class
