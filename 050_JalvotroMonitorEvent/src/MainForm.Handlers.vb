Imports System.IO
Imports System.ServiceProcess
Imports SolraDex.Interceptor.PropertyCodes

''' <summary>
''' The part of MainForm that is missing from the sources: the form's Load, the handlers of the
''' buttons Aggiungi, Info, Applica, Avvia and Arresta, and the helpers that the other files call
''' (settings of Dramelia, Interceptor and Service Bus, enabling of the schedule fields, service
''' start and stop).
''' </summary>
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Form"

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The console works in its own folder, which it shares with the Interceptor (030): Interceptor\ is
        ' kept there (settings, Log\), and the Interceptor's DAL and forms read it from the working folder.
        Environment.CurrentDirectory = basepath
        ' The start types are the combo's data, so SelectedItem and SelectedValue are StartType values.
        ComboBox1.DataSource = [Enum].GetValues(GetType(StartType))

        App = tsTypeApp.tsMonitorNone
        ' The log folders are read before the databases, because initTree lists the log files.
        loadInterceptorSettings()
        loadMonitorEventiSettings()
        loadDrameliaSettings()
        loadDbSBSettings()
        loadDbSettings()
        refreshControl()
        refreshControlDramelia()
        refreshSBControl()
        refreshServiceControl()
        SetNavigatorBtn()
        refreshSpitter()
        btnRegistra.Enabled = False
    End Sub

    Private Sub SetNavigatorBtn()
        ' Applica and Annulla act on the sections that keep their settings in the services' config
        ' files; the Interceptor is configured from its own menu (bntInterceptor).
        Dim conImpostazioni As Boolean = App <> tsTypeApp.tsInterceptor
        btnRegistra.Visible = conImpostazioni
        btnAnnulla.Visible = conImpostazioni
    End Sub

    Private Sub disableAllControlInAGroup(ByVal group As GroupBox)
        For Each c As Control In group.Controls
            c.Enabled = False
        Next
    End Sub

    Private Sub refreshControl()
        txbIntSingle.Enabled = rbtnIntSingle.Checked
        txbIntSingle2.Enabled = rbtnIntSingle.Checked
        txbHoursSingle.Enabled = rbtnDaySingle.Checked
        txbMinutesSingle.Enabled = rbtnDaySingle.Checked
        txbLastExecSingle.Enabled = rbtnDaySingle.Checked

        txbIntGroup.Enabled = rbtnIntGroup.Checked
        txbHoursGroup.Enabled = rbtnDayGroup.Checked
        txbMinutesGroup.Enabled = rbtnDayGroup.Checked
        txbLastExecGroup.Enabled = rbtnDayGroup.Checked
    End Sub

    Private Sub refreshControlDramelia()
        txtIntAcqDramelia.Enabled = rbtnIntAcqDramelia.Checked
        txtHourAcqDramelia.Enabled = rbtnDayAcqDramelia.Checked
        txtMinuteAcqDramelia.Enabled = rbtnDayAcqDramelia.Checked
        txtLastExecAcqDramelia.Enabled = rbtnDayAcqDramelia.Checked
    End Sub

    Private Sub refreshSBControl()
        SBOgniMinutiTxt.Enabled = SBOgniMinRb.Checked
        SBOgniGiornoOreTxt.Enabled = SBOgniGiornoRb.Checked
        SBOgniGiornoMinTxt.Enabled = SBOgniGiornoRb.Checked
        SBUltimaEsecTxt.Enabled = SBOgniGiornoRb.Checked
    End Sub

    ''' <summary>
    ''' A text box that is enabled must hold a whole number from min to max; the first one that does
    ''' not is reported and takes the focus.
    ''' </summary>
    Private Function validaNumero(ByVal box As TextBox, ByVal min As Integer, ByVal max As Integer) As Boolean
        Dim n As Integer
        If Not box.Enabled OrElse (Integer.TryParse(box.Text, n) AndAlso n >= min AndAlso n <= max) Then Return True
        MessageBox.Show("Valore non valido: inserire un numero intero da " & min & " a " & max, "Avviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        box.Focus()
        Return False
    End Function

    ''' <summary>The schedule of the Monitor eventi notices, checked before it is saved.</summary>
    Private Function validateInputTextLog() As Boolean
        Return validaNumero(txbIntSingle, 0, Integer.MaxValue) AndAlso validaNumero(txbIntSingle2, 0, 59) _
            AndAlso validaNumero(txbHoursSingle, 0, 23) AndAlso validaNumero(txbMinutesSingle, 0, 59) _
            AndAlso validaNumero(txbIntGroup, 0, Integer.MaxValue) _
            AndAlso validaNumero(txbHoursGroup, 0, 23) AndAlso validaNumero(txbMinutesGroup, 0, 59)
    End Function

#End Region

#Region "Connessioni"

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' Same rules as the Service Bus list: server and database are required, the connection is
        ' tested and a database that cannot be reached is added only when the user confirms.
        If txbDatabase.Text <> "" AndAlso txbServer.Text <> "" Then
            Try
                DbHelper.ConnectionString = "Data Source=" & txbServer.Text & ";Initial Catalog=" & txbDatabase.Text & ";Uid=" & txbUtente.Text & ";Pwd=" & txbPassword.Text
                DbHelper.TestDb()
                lstDatabaseName.Items.Add(txbDatabase.Text)
                txbDatabase.Text = ""
            Catch ex As Exception
                Dim answer = MessageBox.Show("Impossibile collegarsi al database '" & txbDatabase.Text & "' procedere comunque con l'inserimento?", "Avviso", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                writeErrorLog("Errore nel test di  connessione al database " + vbLf + ex.Message)
                If answer = DialogResult.Yes Then
                    lstDatabaseName.Items.Add(txbDatabase.Text)
                    txbDatabase.Text = ""
                End If
            End Try
        Else
            MessageBox.Show("Inserire il nome di un database e di un server prima di aggiungerlo alla lista ", "Avviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub btnInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInfo.Click
        If lstDatabaseName.Items.Count > 0 AndAlso lstDatabaseName.SelectedItems.Count > 0 Then
            Dim dbName As String = lstDatabaseName.SelectedItems(0).Text
            Try
                DbHelper.ConnectionString = "Data Source=" & txbServer.Text & ";Initial Catalog=" & dbName & ";Uid=" & txbUtente.Text & ";Pwd=" & txbPassword.Text
                DbHelper.TestDb()
                MessageBox.Show("Connessione al database " & dbName & " effettuata correttamente", "Avviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show("Connessione al database " & dbName & " NON effettuata correttamente", "Avviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
                writeErrorLog("Errore nel test di  connessione al database " + vbLf + ex.Message)
            End Try
        Else
            MessageBox.Show("Nessun database selezionato", "Avviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Writes one connection string per listed database, in the layout that loadDbSettings and the
    ''' services read by position: provider, server, user, encrypted password, database.
    ''' </summary>
    Private Sub RegistraConnessioni()
        If Not File.Exists(configfile) Then
            SetConfig.CreateAppConfig(configfile)
        End If
        SetConfig.RemoveAllElement("connectionStrings", configfile)
        For i As Integer = 0 To lstDatabaseName.Items.Count - 1
            SetConfig.addNewConnectionString("ConnectionString" & i,
                                             "Provider=SQLOLEDB;Data Source=" & txbServer.Text & ";User ID=" & txbUtente.Text &
                                             ";Pwd=" & crypt.EncryptData(txbPassword.Text) & ";Initial Catalog=" & lstDatabaseName.Items(i).Text,
                                             configfile)
        Next
        loadDbSettings()
        MessageBox.Show("Impostazioni memorizzate con successo", "Avviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

#End Region

#Region "Applica"

    Private Sub btnRegistra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegistra.Click
        Try
            Select Case App
                Case tsTypeApp.tsMonitorNone
                    RegistraConnessioni()
                Case tsTypeApp.tsServiceBus
                    RegistraServiceBusSettings()
                Case tsTypeApp.tsMonitorEvent, tsTypeApp.tsDramelia
                    ' The start type chosen in the combo is applied first, so the save below reads it
                    ' back (SetStartType) and does not restart a disabled service.
                    Try
                        ChangeStartType(CInt(selectedStartType), App)
                    Catch ex As Exception
                        writeErrorLog(ex.Message)
                    End Try
                    btnRegistraLog_Click(sender, e)
            End Select
            btnRegistra.Enabled = False
        Catch ex As Exception
            MessageBox.Show("Errore inaspettato: consultare il file log", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            writeErrorLog("Errore inaspettato durante il salvataggio delle impostazioni: " & vbLf & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The Service Bus schedule (sbMode 0 disabled, 1 every n minutes, 2 daily at sbTimer "HH:mm"),
    ''' its log folder and the database list, in the keys that the SB service reads.
    ''' </summary>
    Private Sub RegistraServiceBusSettings()
        If Not File.Exists(configfileServiceBus) Then
            SetConfig.CreateAppConfig(configfileServiceBus)
        End If
        Dim mode As Integer = 0
        Dim timer As String = "0"
        Dim lastExec As String = "01/01/2001"
        If SBOgniMinRb.Checked Then
            mode = 1
            timer = SBOgniMinutiTxt.Text
        ElseIf SBOgniGiornoRb.Checked Then
            mode = 2
            timer = SBOgniGiornoOreTxt.Text & ":" & SBOgniGiornoMinTxt.Text
            lastExec = SBUltimaEsecTxt.Text
        End If
        SetConfig.RemoveServiceElements("appSettings", "ServiceBus", configfileServiceBus)
        SetConfig.AddKeyValue("sbMode", mode, "appSettings", configfileServiceBus)
        SetConfig.AddKeyValue("sbTimer", timer, "appSettings", configfileServiceBus)
        SetConfig.AddKeyValue("sbLastExec", lastExec, "appSettings", configfileServiceBus)
        SetConfig.AddKeyValue("fileLogName", SBLogFolderTxt.Text, "appSettings", configfileServiceBus)

        SetConfig.RemoveAllElement("connectionStrings", configfileServiceBus)
        For i As Integer = 0 To sbDatabaseList.Count - 1
            SetConfig.addNewConnectionString("ConnectionString" & i, CStr(sbDatabaseList(i)), configfileServiceBus)
        Next
        loadDbSBSettings()
        MessageBox.Show("Impostazioni memorizzate con successo", "Avviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

#End Region

#Region "Dramelia"

    ''' <summary>
    ''' The four Dramelia values in the order the service reads them: mode (0 disabled, 1 interval,
    ''' 2 daily), timer (minutes or "HH:mm"), last execution, log folder.
    ''' </summary>
    Private Sub loadDrameliaSettings()
        Dim allelem As New ArrayList
        Try
            allelem = SetConfig.GetAllElementsByService("appSettings", "Dramelia", configfile)
        Catch ex As Exception
        End Try

        If allelem.Count = 4 Then
            Dim mode As Integer
            Integer.TryParse(CStr(allelem(0)), mode)
            If mode = 1 Then
                rbtnIntAcqDramelia.Checked = True
                txtIntAcqDramelia.Text = allelem(1)
            ElseIf mode = 2 Then
                rbtnDayAcqDramelia.Checked = True
                Dim hm As String() = CStr(allelem(1)).Split(":")
                txtHourAcqDramelia.Text = hm(0)
                If hm.Length > 1 Then txtMinuteAcqDramelia.Text = hm(1)
            Else
                rbtnDisableAcqDramelia.Checked = True
            End If
            txtLastExecAcqDramelia.Text = allelem(2)
            txtLogDramelia.Text = allelem(3)
        Else
            rbtnDisableAcqDramelia.Checked = True
        End If
        ' An empty folder makes initTree use Dramelia\Log\ under the program's folder.
        pathLogDramelia = txtLogDramelia.Text
    End Sub

    Private Function ValidateDrameliaConfig() As Boolean
        Return validaNumero(txtIntAcqDramelia, 0, Integer.MaxValue) _
            AndAlso validaNumero(txtHourAcqDramelia, 0, 23) AndAlso validaNumero(txtMinuteAcqDramelia, 0, 59)
    End Function

    Private Sub saveDrameliaSettings()
        If Not File.Exists(configfile) Then
            MessageBox.Show("File di configurazione mancante " & configfile, "Avviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            writeErrorLog("File di configurazione mancante " & configfile)
            Exit Sub
        End If
        Dim mode As Integer = 0
        Dim timer As String = "0"
        Dim lastExec As String = "01/01/2001"
        If rbtnIntAcqDramelia.Checked Then
            mode = 1
            timer = txtIntAcqDramelia.Text
        ElseIf rbtnDayAcqDramelia.Checked Then
            mode = 2
            timer = txtHourAcqDramelia.Text & ":" & txtMinuteAcqDramelia.Text
            lastExec = txtLastExecAcqDramelia.Text
        End If
        SetConfig.RemoveServiceElements("appSettings", "Dramelia", configfile)
        SetConfig.AddKeyValue("drameliaMode", mode, "appSettings", configfile)
        SetConfig.AddKeyValue("drameliaTimer", timer, "appSettings", configfile)
        SetConfig.AddKeyValue("drameliaLastExec", lastExec, "appSettings", configfile)
        SetConfig.AddKeyValue("drameliaLog", txtLogDramelia.Text, "appSettings", configfile)
    End Sub

#End Region

#Region "Interceptor"

    ''' <summary>
    ''' Reads Interceptor\InterceptorConfig.xml and Interceptor\Connessioni.xml (the files that the
    ''' Interceptor and its configuration form use) into the Interceptor tab. A missing or unreadable
    ''' configuration is remembered for modConf_Click, which then offers the saved copies.
    ''' </summary>
    Private Sub loadInterceptorSettings()
        fileConfInt = pathInterceptor & "\" & nomefileconfInt
        fileConnInt = pathInterceptor & "\" & nomefileconnInt
        bolFileConfMissInt = False
        bolErrLetturaXMLConfInt = False

        ' The configuration is found missing as the DAL reads it: File.Exists misses it under MONO_IOMAP,
        ' where opening it succeeds.
        Try
            confInt = New DALConfigurazione().Load()
        Catch ex As Exception When TypeOf ex Is FileNotFoundException OrElse TypeOf ex Is DirectoryNotFoundException
            bolFileConfMissInt = True
            confInt = New Configurazione
        Catch ex As Exception
            bolErrLetturaXMLConfInt = True
            confInt = New Configurazione
        End Try
        Try
            connInt = New DALConnessioni().Load()
        Catch ex As Exception
            bolErrLetturaXMLConfInt = True
            connInt = New Connessioni
        End Try

        txtPercorsoOrigine.Text = confInt.PercorsoOrigine
        txtPercorsoDestinazione.Text = confInt.PercorsoDestinazione
        txtPercorsoTemporaneo.Text = confInt.PercorsoTemporaneo
        txtFileLog.Text = confInt.PercorsoFileLog
        chkDelFiles.Checked = confInt.EliminaFileObsoleti
        txtMesiToPreserve.Text = confInt.NumeroMesiEliminazionerecord
        grdElencoControllori.Rows.Clear()
        For Each c As Controllore In confInt.ElencoControllori
            grdElencoControllori.Rows.Add(c.Descrizione)
        Next
    End Sub

    Private Sub StartServiceInt()
        Try
            serviceInt.Refresh()
            If serviceInt.Status = ServiceControllerStatus.Stopped Then
                serviceInt.Start()
                serviceInt.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromSeconds(30))
            End If
            writeLogInterceptor("Servizio avviato")
        Catch ex As Exception
            writeLogInterceptor("Errore durante l'avvio del servizio: " & ex.Message)
        End Try
    End Sub

    Private Sub StopServiceInt()
        Try
            serviceInt.Refresh()
            If serviceInt.Status = ServiceControllerStatus.Running Then
                serviceInt.Stop()
                serviceInt.WaitForStatus(ServiceControllerStatus.Stopped)
            End If
            writeLogInterceptor("Servizio interrotto")
        Catch ex As Exception
            writeLogInterceptor("Errore durante l'arresto del servizio: " & ex.Message)
        End Try
    End Sub

#End Region

#Region "Avvia / Arresta"

    ''' <summary>The service of the selected section and its name; none for the connection parameters.</summary>
    Private Function ServizioSelezionato(ByRef nome As String) As ServiceController
        Select Case App
            Case tsTypeApp.tsMonitorEvent
                nome = "JalvotroMonitorEventService"
                Return service
            Case tsTypeApp.tsInterceptor
                nome = "InterceptorEventService"
                Return serviceInt
            Case tsTypeApp.tsDramelia
                nome = "DrameliaService"
                Return serviceDramelia
            Case tsTypeApp.tsServiceBus
                nome = "JalvotroServiceBusService"
                Return serviceSB
        End Select
        Return Nothing
    End Function

    Private Sub StartService()
        Dim nome As String = ""
        Dim svc As ServiceController = ServizioSelezionato(nome)
        If svc Is Nothing Then Exit Sub
        Try
            svc.Refresh()
            If svc.Status = ServiceControllerStatus.Stopped Then
                svc.Start()
                svc.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromSeconds(30))
            End If
            refreshServiceControl()
        Catch ex As Exception
            MessageBox.Show("Errore inaspettato: consultare il file log", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            writeErrorLog("Errore inaspettato durante l'avvio del servizio " & nome & ": " & vbLf & ex.ToString)
        End Try
    End Sub

    Private Sub StopService()
        Dim nome As String = ""
        Dim svc As ServiceController = ServizioSelezionato(nome)
        If svc Is Nothing Then Exit Sub
        Try
            svc.Refresh()
            If svc.Status = ServiceControllerStatus.Running Then
                svc.Stop()
                svc.WaitForStatus(ServiceControllerStatus.Stopped)
            End If
            refreshServiceControl()
        Catch ex As Exception
            MessageBox.Show("Errore inaspettato: consultare il file log", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            writeErrorLog("Errore inaspettato durante l'arresto del servizio " & nome & ": " & vbLf & ex.ToString)
        End Try
    End Sub

    ''' <summary>An error that no handler caught, reported as the handlers above report theirs.</summary>
    Friend Sub SegnalaErroreInaspettato(ByVal ex As Exception)
        MessageBox.Show("Errore inaspettato: consultare il file log", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        writeErrorLog("Errore inaspettato: " & vbLf & ex.ToString)
    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        StartService()
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        StopService()
    End Sub

#End Region

End Class
