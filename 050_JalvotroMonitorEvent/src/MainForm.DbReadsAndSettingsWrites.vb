' Reads monitoring and import rows from a SQL Server database into one of two grids, and saves
' service settings to a configuration file before restarting the matching Windows service. The
' three readers each rebuild DbHelper.ConnectionString from the shared server, user and pass
' fields plus the chosen database name. Each then runs a text query and binds the first result
' table to DataGridView1 or DataGridView2, hiding the other grid so one is visible at a time.
' Saving starts in btnRegistraLog_Click, which picks the monitor-events or Dramelia routine by
' App. Each routine validates, writes, reloads settings through the load methods and
' refreshServiceControl, then stops and restarts its service unless dbconfig is false or ComboBox1
' has index 2.
Imports SolraDex.Interceptor.PropertyCodes
Imports SolraDex.Interceptor.GestioneConfigurazione
Imports System.ComponentModel
Imports System.IO
Imports System.ServiceProcess

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "
#End Region
    ''' <summary>
    ''' Lists every IE49_TODO row, with the numeric management type and status codes turned into
    ''' Italian labels inside the query, so the grid shows text and not codes.
    ''' </summary>
    Private Sub readDataImportFromDb(nomeDb As String)
        Dim SQL As String
        Dim dtAttivazioni As New DataTable
        SQL = " SELECT "
        SQL += "     IE49_ID "
        SQL += "   , IE49_DITTA_CG18 "
        SQL += "   , IE49_FILE   "
        SQL += "   , IE49_MACCHINA   "
        SQL += "   , IE49_DATA   "
        SQL += "   , IE49_FILEORIGINE    "
        SQL += "   , IE49_UTENTE "
        SQL += "   , IE49_INFO   "
        SQL += "   , IE49_NOTE   "
        ' Only 1 and 2 get their own labels; 0, NULL and any other value all show 'Automatica'.
        SQL += "   , CASE IE49_INDTIPOGEST "
        SQL += "         WHEN 0 THEN 'Automatica' "
        SQL += "         WHEN 1 THEN 'Pianificato' "
        SQL += "         WHEN 2 THEN 'Manuale' "
        SQL += "         ELSE 'Automatica' "
        SQL += "   END AS IE49_INDTIPOGEST "
        ' Status codes not listed here, and NULL, give an empty string. Both CASE columns are
        ' aliased back to their own column names, so initImportColumnGrid can still match them by
        ' DataPropertyName.
        SQL += "   , CASE "
        SQL += "         WHEN IE49_INDSTATO = 99 THEN 'Elaborato' "
        SQL += "         WHEN IE49_INDSTATO in (90,91,93,98) THEN 'Errore in elaborazione' "
        SQL += "         WHEN IE49_INDSTATO = 92 THEN 'Errore in Preelaborazione' "
        SQL += "         WHEN IE49_INDSTATO in (50,51,52) THEN 'In elaborazione' "
        SQL += "         WHEN IE49_INDSTATO in (0,1,32) THEN 'Da elaborare' "
        SQL += "         WHEN IE49_INDSTATO =22 THEN 'Da confermare' "
        SQL += "         WHEN IE49_INDSTATO =12 THEN 'In preelaborazione' "
        SQL += "         WHEN IE49_INDSTATO =2  THEN 'Da preelaborare' "
        SQL += "         ELSE '' "
        SQL += "   END AS IE49_INDSTATO "
        SQL += "   , IE49_DATAELAB   "
        SQL += "   , IE49_LOGFILENAME    "
        SQL += "   , IE49_DESCRERR   "
        ' NOLOCK reads without taking shared locks, so rows still being written by another session
        ' can show up in the grid.
        SQL += " FROM IE49_TODO WITH (NOLOCK) "
        SQL += " ORDER BY IE49_DATAELAB DESC, IE49_INDSTATO, IE49_ID DESC"
        ' The connection string is rebuilt on every read because DbHelper is shared and nomeDb can
        ' differ between calls. The password is kept encrypted in pass and is only decrypted here.
        DbHelper.ConnectionString = "Data Source=" & server & ";" &
                                    "Initial Catalog=" & nomeDb & ";" &
                                    "Uid=" & user & ";" &
                                    "Pwd=" & crypt.DecryptData(pass)
        Try
            ' Binding happens only after the query returns, so a failed query leaves both grids as
            ' they were and passes the exception to the caller.
            dtAttivazioni = DbHelper.ExecuteDataSet(CommandType.Text, SQL).Tables(0)
            DataGridView2.DataSource = dtAttivazioni
            ' DataGridView1 and DataGridView2 are stacked views: whichever reader ran last decides
            ' which one is visible.
            DataGridView1.Hide()
            DataGridView2.Show()

        Catch ex As Exception
            Throw ex
        End Try

    End Sub


    ''' <summary>
    ''' Lists log rows whose registration has at least one FW8Y_ATTIVAZIONIWFO row, because the
    ''' INNER JOIN drops the others. This makes it the complement of readDataFromDb when
    ''' DbHelper.HasWFO is true.
    ''' </summary>
    Private Sub readDataWFOFromDb(nomeDb As String)

        Dim SQL As String
        Dim dtAttivazioni As New DataTable

        ' DISTINCT collapses the copies the joins create when several FW8Y or company rows match
        ' the same FW8I row.
        SQL = " SELECT DISTINCT FW8I_ID [Id],"
        ' Builds labels such as description "Ordini" with code "E01  " giving "Ordini (E01) ".
        ' RTRIM strips the trailing pad spaces of the code before the closing parenthesis.
        SQL += " FW8E_DESCR + ' (' + RTRIM(FW8H_IDATTMON_FW8E) + ') ' [Evento],  "
        SQL += " FW8H_DESCRIZIONE + ' (' + RTRIM(FW8I_ATTREG_FW8H) + ') ' [Attivazione Evento],  "
        SQL += " FW8I_DATAINS [Data inserimento], "
        ' Only the value 1 shows 'Si'; 0, NULL and any other value show 'No'. The same rule holds
        ' for every flag column below.
        SQL += " CASE FW8I_FLGELABORATA WHEN 1 THEN 'Si' ELSE 'No' END AS [Elaborata], "
        SQL += " FW8I_DATAELAB [Data elab.], "
        SQL += " CASE FW8I_FLGERRELAB WHEN 1 THEN 'Si' ELSE 'No' END AS [Errori], "
        SQL += " CASE FW8I_FLGELABRIEP WHEN 1 THEN 'Si' ELSE 'No' END AS [Riepilog.], "
        SQL += " FW8I_DATAELABRIEP [Data riep.], "
        SQL += " CASE FW8I_FLGERRRIEP WHEN 1 THEN 'Si' ELSE 'No' END AS [Errori riep], "
        SQL += " CASE FW8I_INDVALIDA WHEN 1 THEN 'Si' ELSE 'No' END AS [Esclusa]"
        SQL += " FROM FW8I_MONLOGATT WITH (NOLOCK)"
        SQL += " INNER JOIN FW8H_MONREGISTRAZ WITH (NOLOCK) ON FW8I_ATTREG_FW8H = FW8H_ID  "
        SQL += " INNER JOIN FW8E_MONATTIV WITH (NOLOCK) ON FW8E_IDATTMON = FW8H_IDATTMON_FW8E  "
        SQL += " INNER JOIN FW8Y_ATTIVAZIONIWFO WITH (NOLOCK) ON FW8Y_ID_FW8H = FW8H_ID "
        ' The company joins are LEFT OUTER, so log rows whose FW8H_DITTA_CG18 matches no company
        ' are still listed.
        SQL += " LEFT OUTER  JOIN CG18_ANADITTABASE WITH (NOLOCK) ON CG18_DITTA = FW8H_DITTA_CG18 "
        SQL += " LEFT OUTER  JOIN CG16_ANAGGEN WITH (NOLOCK) ON CG18_CODICE_CG16 = CG16_CODICE "
        ' Sorted by processing date, newest first, whereas readDataFromDb sorts by insertion date.
        SQL += " ORDER BY FW8I_DATAELAB DESC "

        DbHelper.ConnectionString = "Data Source=" & server & ";" &
                                    "Initial Catalog=" & nomeDb & ";" &
                                    "Uid=" & user & ";" &
                                    "Pwd=" & crypt.DecryptData(pass)

        Try
            dtAttivazioni = DbHelper.ExecuteDataSet(CommandType.Text, SQL).Tables(0)
            DataGridView1.DataSource = dtAttivazioni
            DataGridView2.Hide()
            DataGridView1.Show()

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Lists the same columns as readDataWFOFromDb. When DbHelper.HasWFO is true, it keeps only
    ''' registrations with no FW8Y_ATTIVAZIONIWFO row. When it is false, FW8Y is never referenced
    ''' and every log row is listed.
    ''' </summary>
    Private Sub readDataFromDb(nomeDb As String)

        Dim SQL As String
        Dim dtAttivazioni As New DataTable

        ' Building the connection string before the SQL makes no difference here, because nothing
        ' runs until ExecuteDataSet.
        DbHelper.ConnectionString = "Data Source=" & server & ";" &
                                    "Initial Catalog=" & nomeDb & ";" &
                                    "Uid=" & user & ";" &
                                    "Pwd=" & crypt.DecryptData(pass)

        SQL = " SELECT DISTINCT FW8I_ID [Id],"
        SQL += " FW8E_DESCR + ' (' + RTRIM(FW8H_IDATTMON_FW8E) + ') ' [Evento],  "
        SQL += " FW8H_DESCRIZIONE + ' (' + RTRIM(FW8I_ATTREG_FW8H) + ') ' [Attivazione Evento],  "
        SQL += " FW8I_DATAINS [Data inserimento], "
        SQL += " CASE FW8I_FLGELABORATA WHEN 1 THEN 'Si' ELSE 'No' END AS [Elaborata], "
        SQL += " FW8I_DATAELAB [Data elab.], "
        SQL += " CASE FW8I_FLGERRELAB WHEN 1 THEN 'Si' ELSE 'No' END AS [Errori], "
        SQL += " CASE FW8I_FLGELABRIEP WHEN 1 THEN 'Si' ELSE 'No' END AS [Riepilog.], "
        SQL += " FW8I_DATAELABRIEP [Data riep.], "
        SQL += " CASE FW8I_FLGERRRIEP WHEN 1 THEN 'Si' ELSE 'No' END AS [Errori riep], "
        SQL += " CASE FW8I_INDVALIDA WHEN 1 THEN 'Si' ELSE 'No' END AS [Esclusa]"
        SQL += " FROM FW8I_MONLOGATT WITH (NOLOCK)"
        SQL += " INNER JOIN FW8H_MONREGISTRAZ WITH (NOLOCK) ON FW8I_ATTREG_FW8H = FW8H_ID  "
        SQL += " INNER JOIN FW8E_MONATTIV WITH (NOLOCK) ON FW8E_IDATTMON = FW8H_IDATTMON_FW8E  "
        ' This LEFT JOIN and the WHERE below must be added together. The filter names an FW8Y
        ' column, so it needs the join to be present.
        If DbHelper.HasWFO Then
            SQL += " LEFT JOIN FW8Y_ATTIVAZIONIWFO WITH (NOLOCK) ON FW8Y_ID_FW8H = FW8H_ID "
        End If
        SQL += " LEFT OUTER  JOIN CG18_ANADITTABASE WITH (NOLOCK) ON CG18_DITTA = FW8H_DITTA_CG18 "
        SQL += " LEFT OUTER  JOIN CG16_ANAGGEN WITH (NOLOCK) ON CG18_CODICE_CG16 = CG16_CODICE "
        If DbHelper.HasWFO Then
            ' Together with the LEFT JOIN this acts as an anti-join: a registration with a
            ' matching FW8Y row gets a non-NULL FW8Y_ID_FW8H and is filtered out.
            SQL += " WHERE FW8Y_ID_FW8H IS NULL "
        End If
        SQL += " ORDER BY FW8I_DATAINS DESC "

        Try
            dtAttivazioni = DbHelper.ExecuteDataSet(CommandType.Text, SQL).Tables(0)
            DataGridView1.DataSource = dtAttivazioni
            DataGridView2.Hide()
            DataGridView1.Show()

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Relabels and hides DataGridView2 columns by DataPropertyName, which equals the aliases in
    ''' readDataImportFromDb. It is meant to run after that grid has been bound, so that its
    ''' generated columns exist.
    ''' </summary>
    Private Sub initImportColumnGrid()
        For Each column As DataGridViewColumn In DataGridView2.Columns
            Select Case column.DataPropertyName
                Case "IE49_ID"
                    column.HeaderText = "Id"
                Case "IE49_DITTA_CG18"
                    column.HeaderText = "Azienda"
                Case "IE49_FILE"
                    column.Visible = False
                Case "IE49_MACCHINA"
                    column.HeaderText = "Nome PC"
                Case "IE49_DATA"
                    column.HeaderText = "Data Inserimento"
                Case "IE49_FILEORIGINE"
                    column.Visible = False
                Case "IE49_ID_FW06"
                    column.HeaderText = "Gruppo"
                Case "IE49_UTENTE"
                    column.HeaderText = "Utente"
                Case "IE49_INFO"
                    column.Visible = False
                Case "IE49_NOTE"
                    column.Visible = False
                Case "IE49_INDTIPOGEST"
                    column.HeaderText = "Gestione"
                Case "IE49_INDSTATO"
                    column.HeaderText = "Stato Elaborazione"
                Case "IE49_DATAELAB"
                    column.HeaderText = "Data Elaborazione"
                Case "IE49_LOGFILENAME"
                    column.HeaderText = "File Log"
                    ' Setting DisplayIndex moves this column to position 11, and the grid shifts
                    ' the other columns to make room.
                    column.DisplayIndex = 11
                Case "IE49_DESCRERR"
                    column.HeaderText = "Descrizione"
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Works in fixed order: validate the inputs, fill notices, clear the old MonitorEventi
    ''' entries, write per-notice keys, write the log path and retention, then restart the service.
    ''' A failed validation returns before anything is written.
    ''' </summary>
    Private Sub RegistraMonitorEventiSettings()
        If validateInputTextLog() Then
            'Carico la tabella degli avvisi
            If Me.rbtnDisableGroup.Checked = True AndAlso Me.rbtnDisableSingle.Checked = True Then
                notices(0) = noticeType.disable
                notices(1) = noticeType.disable
            ElseIf Me.rbtnDisableSingle.Checked = True Then
                notices(0) = noticeType.disable
                notices(1) = noticeType.riepilogativa
            ElseIf Me.rbtnDisableGroup.Checked = True Then
                notices(0) = noticeType.realtime
                notices(1) = noticeType.disable
            ElseIf Me.rbtnDisableGroup.Checked = False AndAlso Me.rbtnDisableSingle.Checked = False Then
                notices(0) = noticeType.realtime
                notices(1) = noticeType.riepilogativa
            End If

            'Salvo i parametri di configurazione del monitor eventi
            If File.Exists(configfile) Then
                ' The old MonitorEventi elements are removed before the keys are added again. When
                ' the file is missing, the user is warned and the error is logged, but the writes
                ' below are still attempted.
                SetConfig.RemoveServiceElements("appSettings", "MonitorEventi", configfile)
            Else
                MessageBox.Show("File di configurazione mancante " & configfile, "Avviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                writeErrorLog("File di configurazione mancante " & configfile)
            End If

            ' Each pass writes the three keys for one slot. A disable entry picks its suffix from
            ' i_, while realtime always writes suffix 1 and riepilogativa always writes suffix 2,
            ' which matches the slots filled above.
            For i_ As Integer = 0 To notices.Length - 1
                Dim sTime As String = ""
                Dim sTime2 As String = ""
                Dim sInt1 As String = ""
                Dim sInt2 As String = ""
                Dim sType As Integer = 0
                Select Case notices(i_)
                    Case noticeType.disable
                        Try
                            If i_ = 0 Then
                                SetConfig.AddKeyValue("notice1", 0, "appSettings", configfile)
                                SetConfig.AddKeyValue("timer1", "0", "appSettings", configfile)
                                ' A disabled notice stores type 0, timer "0" and a fixed
                                ' placeholder last-execution date.
                                SetConfig.AddKeyValue("lastExecution1", "01/01/2001", "appSettings", configfile)
                            End If
                            If i_ = 1 Then
                                SetConfig.AddKeyValue("notice2", 0, "appSettings", configfile)
                                SetConfig.AddKeyValue("timer2", "0", "appSettings", configfile)
                                SetConfig.AddKeyValue("lastExecution2", "01/01/2001", "appSettings", configfile)
                            End If
                        Catch ex As Exception
                            MessageBox.Show(ex.ToString)
                        End Try

                    Case noticeType.realtime


                        ' An enabled interval box means type 1, with the timer built from the two
                        ' interval boxes ("1" and "15" give "1:15") and an empty lastExecution1.
                        ' Otherwise it is type 2, with hours and minutes such as "08" and "30"
                        ' giving "08:30", plus the last-execution text.
                        If txbIntSingle.Enabled = True Then
                            sTime = txbIntSingle.Text & ":" & txbIntSingle2.Text
                            sType = 1
                        Else
                            sTime = txbHoursSingle.Text & ":" & txbMinutesSingle.Text
                            sTime2 = txbLastExecSingle.Text
                            sType = 2
                        End If

                        Try
                            SetConfig.AddKeyValue("notice1", sType, "appSettings", configfile)
                            SetConfig.AddKeyValue("timer1", sTime, "appSettings", configfile)
                            SetConfig.AddKeyValue("lastExecution1", sTime2, "appSettings", configfile)
                        Catch ex As Exception
                            MessageBox.Show(ex.ToString)
                        End Try

                    Case noticeType.riepilogativa


                        ' Group type 1 stores only txbIntGroup's text, with no second part, unlike
                        ' the single notice. Type 2 stores "hours:minutes" plus the last-execution
                        ' text.
                        If txbIntGroup.Enabled = True Then
                            sInt1 = txbIntGroup.Text
                            sType = 1
                        Else
                            sInt1 = txbHoursGroup.Text & ":" & txbMinutesGroup.Text
                            sInt2 = txbLastExecGroup.Text
                            sType = 2
                        End If

                        Try
                            SetConfig.AddKeyValue("notice2", sType, "appSettings", configfile)
                            SetConfig.AddKeyValue("timer2", sInt1, "appSettings", configfile)
                            SetConfig.AddKeyValue("lastExecution2", sInt2, "appSettings", configfile)
                        Catch ex As Exception
                            MessageBox.Show(ex.ToString)
                        End Try

                End Select
            Next

            Dim inf As New DirectoryInfo(txbFilelog.Text)
            ' An empty path text writes no fileLogName key at all.
            If txbFilelog.Text <> "" Then

                If inf.Exists Then
                    Try
                        SetConfig.AddKeyValue("fileLogName", txbFilelog.Text, "appSettings", configfile)
                    Catch ex As Exception
                        writeErrorLog(ex.ToString)
                    End Try
                Else
                    ' In questo caso il percorso dei file di log non esiste
                    ' si salva il percorso predefinito
                    MessageBox.Show("Errore inaspettato durante il salvataggio del file di configurazione il percorso dei file di log sembrerebbe non esistere: consultare il file log nel percorso predefinito " & basepath, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' The text box is set to basepath before the write, so the form and the
                    ' configuration file show the same path.
                    txbFilelog.Text = basepath
                    Try
                        SetConfig.AddKeyValue("fileLogName", txbFilelog.Text, "appSettings", configfile)
                        writeErrorLog("Il percorso dei file di log specificato è inesistente, verra salvato il percorso predefinito " & basepath & "," & vbNewLine & " se si desidera modificarlo ripetere la procedura di configurazione scegliendo un percorso per i file di log valido   ")
                    Catch ex As Exception
                        writeErrorLog(ex.ToString)
                    End Try
                End If
            End If

            ' Retention is written when a month count is given or deletion is off. With deletion
            ' off, 0 is stored whatever the text says. With deletion on, the value must be a whole
            ' number of at least 1, so "0" or "abc" only shows a message: the retention is not saved
            ' and the service is not restarted.
            ' Deletion on with empty text skips the block and saves nothing.
            If txtMesiToPreserveEventi.Text <> "" OrElse Not chkDelFilesEventi.Checked Then
                Try
                    Dim nMesi As Integer

                    ' Integer.TryParse also accepts surrounding spaces, so " 6" passes the check,
                    ' and the unparsed text " 6" is what gets stored.
                    If chkDelFilesEventi.Checked _
                        AndAlso (Not Integer.TryParse(txtMesiToPreserveEventi.Text, nMesi) OrElse nMesi < 1) Then

                        MessageBox.Show("Inserire un numero di mesi maggiore di 0")
                        Exit Sub

                    Else
                        SetConfig.AddKeyValue("fileLogMonthsPreserve",
                                              If(chkDelFilesEventi.Checked, txtMesiToPreserveEventi.Text, 0),
                                              "appSettings", configfile)
                    End If

                Catch ex As Exception
                    writeErrorLog(ex.ToString)
                    MessageBox.Show("Errore inaspettato: consultare il file log", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try
            End If
        Else
            ' Validation failure leaves the configuration file untouched.
            Exit Sub
        End If

        ' The reload and restart happen only for the monitor-events app; for any other App value
        ' the settings are written and nothing else happens.
        If App = tsTypeApp.tsMonitorEvent Then

            Dim res As DialogResult = MessageBox.Show("Impostazioni memorizzate con successo" & vbNewLine _
                                                  & "Il servizio verra riavviato ", "Avviso", MessageBoxButtons.OK, MessageBoxIcon.Information)

            If res = DialogResult.OK Then

                ' The settings are reloaded from the file before dbconfig is checked, so the check
                ' sees whatever state these loads leave.
                loadDbSettings()
                loadMonitorEventiSettings()
                loadDbSBSettings()
                refreshServiceControl()

                If Not dbconfig Then
                    MessageBox.Show("Non è possibile avviare il servizio, percorso file di log o configurazione database mancante ", "Avviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    StatusBar1.Text = "Configurazione percorso file di log mancante, applicare nuovamente le impostazioni"
                    Exit Sub
                End If

                ' SetStartType runs before the index-2 check, so it is called even when the
                ' service is then left alone as disabled.
                SetStartType()

                If ComboBox1.SelectedIndex = 2 Then
                    MessageBox.Show("Servizio disabilitato ", "Avviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    loadDbSettings()
                    loadMonitorEventiSettings()
                    loadDbSBSettings()
                    refreshServiceControl()
                    Exit Sub
                End If

                ' ServiceController caches its status, so Refresh is needed for the Running and
                ' Stopped checks below to see the current state.
                service.Refresh()

                Try

                    ' A running service is stopped and waited for, so the second check sees
                    ' Stopped and starts it again. The stop waits until the state is reached; the
                    ' start waits at most 30 seconds, so a service that stops again at once is
                    ' reported as an error. Any other state, such as a pending or paused one,
                    ' leaves the service untouched.
                    If service.Status = ServiceProcess.ServiceControllerStatus.Running Then
                        service.Stop()
                        service.WaitForStatus(ServiceControllerStatus.Stopped)
                        refreshServiceControl()
                    End If

                    If service.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                        service.Start()
                        service.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromSeconds(30))
                        refreshServiceControl()
                    End If


                Catch ex As Exception

                    MessageBox.Show("Errore inaspettato: consultare il file log", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    ' Failures from Stop, Start or WaitForStatus end up here, including the
                    ' timeout when Running is not reached within 30 seconds.
                    writeErrorLog("Errore inaspettato mentre si stava riavviando il servizio, possibili cause: " & vbLf & ex.ToString)
                    refreshServiceControl()

                End Try

            End If

            ' This final reload runs after any restart attempt, successful or failed, and also
            ' when the dialog did not return OK.
            loadDbSettings()
            loadDbSBSettings()
            loadMonitorEventiSettings()
            refreshServiceControl()

        End If

    End Sub

    ''' <summary>
    ''' Saves the Dramelia settings only when ValidateDrameliaConfig passes, then restarts serviceDramelia
    ''' with the same stop-and-start sequence used for the monitor service.
    ''' </summary>
    Private Sub RegistraDrameliaSettings()

        ' A failed validation returns before anything is saved or reloaded.
        If ValidateDrameliaConfig() Then
            saveDrameliaSettings()
        Else
            Exit Sub
        End If

        Dim res As DialogResult = MessageBox.Show("Impostazioni memorizzate con successo" & vbNewLine _
                                               & "Il servizio verra riavviato ", "Avviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' Unlike the monitor path, SetStartType is never called here before the disabled check.
        If res = DialogResult.OK Then
            loadDbSettings()
            loadDrameliaSettings()
            loadDbSBSettings()
            refreshServiceControl()

            If Not dbconfig Then
                MessageBox.Show("Non è possibile avviare il servizio, percorso file di log o configurazione database mancante ", "Avviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                StatusBar1.Text = "Configurazione percorso file di log mancante, applicare nuovamente le impostazioni"
                Exit Sub
            End If

            If ComboBox1.SelectedIndex = 2 Then
                MessageBox.Show("Servizio disabilitato ", "Avviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                loadDbSettings()
                loadDrameliaSettings()
                loadDbSBSettings()
                refreshServiceControl()
                Exit Sub
            End If

            ' Refresh updates the cached status so the Running and Stopped checks below see the
            ' current service state.
            serviceDramelia.Refresh()

            Try

                If serviceDramelia.Status = ServiceProcess.ServiceControllerStatus.Running Then
                    serviceDramelia.Stop()
                    serviceDramelia.WaitForStatus(ServiceControllerStatus.Stopped)
                    refreshServiceControl()
                End If

                If serviceDramelia.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                    serviceDramelia.Start()
                    serviceDramelia.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromSeconds(30))
                    refreshServiceControl()
                End If


            Catch ex As Exception

                ' Timeouts and service-control errors are logged, and the form is refreshed so it
                ' shows whatever state the service reached.
                MessageBox.Show("Errore inaspettato: consultare il file log", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)

                writeErrorLog("Errore inaspettato mentre si stava riavviando il servizio, possibili cause: " & vbLf & ex.ToString)
                refreshServiceControl()

            End Try

            ' Reloads the settings after the restart attempt, whatever its outcome, in the same
            ' order as the Else branch.
            loadDbSettings()
            loadDbSBSettings()
            loadDrameliaSettings()
            refreshServiceControl()

        Else
            loadDbSettings()
            loadDbSBSettings()
            loadDrameliaSettings()
            refreshServiceControl()
        End If

    End Sub

    ''' <summary>
    ''' Dispatches on the App value alone; sender and e are not used.
    ''' </summary>
    Private Sub btnRegistraLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Only the monitor-events and Dramelia apps have a save action; any other App value does
        ' nothing.
        Select Case App

            Case tsTypeApp.tsMonitorEvent
                RegistraMonitorEventiSettings()

            Case tsTypeApp.tsDramelia
                RegistraDrameliaSettings()

        End Select


    End Sub

End Class
