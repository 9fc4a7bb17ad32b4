' Drives the form's navigation tree and the controls for three Windows services and a connection
' page, and reloads database and service-bus settings from configuration files. A tree click sets
' the shared App field. refreshServiceControl then reads that service's ServiceController status
' and sets the info label, the status bar, the Start/Stop buttons and the root node image. The
' same click picks the tab, settings panel, log file or data grid to show. loadDbSettings and
' loadDbSBSettings split connection strings on ";" by position and both write the shared server,
' user and pass fields, while dbconfig, set by loadDbSettings, gates the status display.
Imports System.ServiceProcess
Imports SolraDex.Interceptor.PropertyCodes
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Campi Privati "
#End Region

#Region " Controlli "
    ''' <summary>
    ''' Works in two passes on every click. The first pass maps the node to a service in App and
    ''' refreshes the service controls. The second pass decides what the main area shows. Node names
    ''' are matched as fixed strings, so a node renamed in the designer falls out of every branch.
    ''' </summary>
    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        If e.Node.Name = "nodeRootConnection" Then
            ' Clearing App makes refreshServiceControl hide the Start/Stop controls and empty the
            ' label and status bar.
            App = tsTypeApp.tsMonitorNone
            refreshServiceControl()
            TabControl1.SelectTab("TabConnessione")
            GridsVisibility(False)
        ElseIf e.Node.Name = "nodeRoot" Or e.Node.Name = "nodeSettings" Then
            ' A root node and its settings node set the same App, so either one refreshes that
            ' service's status.
            App = tsTypeApp.tsMonitorEvent
            GridsVisibility(False)
            refreshServiceControl()
        ElseIf e.Node.Name = "nodeRootInt" Or e.Node.Name = "nodeSettingsInt" Then
            App = tsTypeApp.tsInterceptor
            GridsVisibility(False)
            refreshServiceControl()
        ElseIf e.Node.Name = "nodeRootDramelia" Or e.Node.Name = "nodeSettingsDramelia" Then
            App = tsTypeApp.tsDramelia
            GridsVisibility(False)
            refreshServiceControl()
        End If
        SetNavigatorBtn()

        ' Only nodeRoot gets a selected image here; any status other than Stopped or Running
        ' leaves its selected image unchanged.
        If e.Node.Name = "nodeRoot" AndAlso service.Status = ServiceControllerStatus.Stopped Then
            e.Node.SelectedImageIndex = 1
        ElseIf e.Node.Name = "nodeRoot" AndAlso service.Status = ServiceControllerStatus.Running Then
            e.Node.SelectedImageIndex = 0
        End If

        ' A right click does not select a TreeView node on its own, so the node is selected
        ' explicitly here.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            TreeView1.SelectedNode = e.Node
        End If

        ' Parentless root nodes are handled first, which also guarantees that the later
        ' e.Node.Parent.Name checks never run on a node without a parent.
        If e.Node.Parent Is Nothing Then
            If e.Node.Name = "nodeRoot" Then
                isLogSection = False
                panelSettings.Visible = True
                RichTextBox1.Visible = True
                TabControl1.SelectTab("TabEventi")
                refreshSpitter()
            ElseIf e.Node.Name = "nodeRootInt" Then
                isLogSection = False
                panelSettings.Visible = True
                RichTextBox1.Visible = True
                TabControl1.SelectTab("TabInterceptor")
                refreshSpitter()
            ElseIf e.Node.Name = "nodeRootDramelia" Then
                isLogSection = False
                panelSettings.Visible = True
                RichTextBox1.Visible = True
                TabControl1.SelectTab("TabDramelia")
                refreshSpitter()
            ElseIf e.Node.Name = "nodeRootConnection" Then
                isLogSection = False
                panelSettings.Visible = True
                RichTextBox1.Visible = True
                TabControl1.SelectTab("TabConnessione")
                GridsVisibility(False)
                refreshSpitter()
            End If
        ElseIf e.Node.Parent.Name = "nodeLogApplication" Or e.Node.Parent.Name = "nodeLogError" Then
            isLogSection = True
            panelSettings.Visible = False
            RichTextBox1.Visible = True
            ' LoadFile replaces the control's contents, so this header stays visible only when
            ' loading fails.
            RichTextBox1.AppendText("LOG APPLICAZIONE" & vbCrLf)
            GridsVisibility(False)
            Try
                ' pathLog is concatenated without a separator, so it must already end with one for
                ' the path to be valid.
                RichTextBox1.LoadFile(pathLog & e.Node.Text, RichTextBoxStreamType.PlainText)
                RichTextBox1.Show()
                ' Putting the caret at the end of the text and scrolling to it shows the newest
                ' lines of the log.
                RichTextBox1.Select(RichTextBox1.Text.Length, 1)
                RichTextBox1.ScrollToCaret()
            Catch ae As Exception
                ' A file that cannot be read is ignored apart from a refresh of the service
                ' controls.
                refreshServiceControl()
            End Try
        ElseIf e.Node.Parent.Name = "nodeLogInt" Then
            isLogSection = True
            panelSettings.Visible = False
            GridsVisibility(False)
            RichTextBox1.Visible = True
            RichTextBox1.AppendText("LOG INTERCEPTOR" & vbCrLf)
            ' Uses the Interceptor configuration's log folder, or the Interceptor\Log\ folder
            ' under the application directory when that setting is empty.
            Dim pathIt As String = IIf(confInt.PercorsoFileLog <> "", confInt.PercorsoFileLog, System.AppDomain.CurrentDomain.BaseDirectory + "Interceptor\Log\")
            Try
                RichTextBox1.LoadFile(pathIt & "\" & e.Node.Text, RichTextBoxStreamType.PlainText)
                RichTextBox1.Show()
                RichTextBox1.Select(RichTextBox1.Text.Length, 1)
                RichTextBox1.ScrollToCaret()
            Catch ae As Exception
                refreshServiceControl()
            End Try
        ElseIf e.Node.Parent.Name = "nodeLogDramelia" Then
            isLogSection = True
            panelSettings.Visible = False
            RichTextBox1.Visible = True
            GridsVisibility(False)
            RichTextBox1.AppendText("LOG DRAMELIA" & vbCrLf)
            ' The folder comes from the text box, so an edit that has not been saved already
            ' changes which file is opened.
            Dim pathIt As String = IIf(txtLogDramelia.Text <> "", txtLogDramelia.Text, System.AppDomain.CurrentDomain.BaseDirectory + "Dramelia\Log\")
            Try
                RichTextBox1.LoadFile(pathIt & "\" & e.Node.Text, RichTextBoxStreamType.PlainText)
                RichTextBox1.Show()
                RichTextBox1.Select(RichTextBox1.Text.Length, 1)
                RichTextBox1.ScrollToCaret()
            Catch ae As Exception
                refreshServiceControl()
            End Try
        ElseIf e.Node.Parent.Name = "nodeLogSB" Then
            isLogSection = True
            panelSettings.Visible = False
            RichTextBox1.Visible = True
            GridsVisibility(False)
            RichTextBox1.AppendText("LOG SERVICE BUS" & vbCrLf)
            ' Same fallback rule as the other logs: the service-bus folder text box is used, or
            ' ServiceBus\Log\ under the application directory when it is empty.
            Dim pathIt As String = IIf(SBLogFolderTxt.Text <> "", SBLogFolderTxt.Text, System.AppDomain.CurrentDomain.BaseDirectory + "ServiceBus\Log\")
            Try
                RichTextBox1.LoadFile(pathIt & "\" & e.Node.Text, RichTextBoxStreamType.PlainText)
                RichTextBox1.Show()
                RichTextBox1.Select(RichTextBox1.Text.Length, 1)
                RichTextBox1.ScrollToCaret()
            Catch ae As Exception
                ' The service-bus controls are refreshed before the service controls when the file
                ' cannot be loaded.
                refreshSBControl()
                refreshServiceControl()
            End Try
        ElseIf e.Node.Name = "nodeSettings" Then
            isLogSection = False
            panelSettings.Visible = True
            RichTextBox1.Visible = False
            TabControl1.SelectTab("TabEventi")
            refreshSpitter()
        ElseIf e.Node.Name = "nodeSettingsInt" Then
            isLogSection = False
            panelSettings.Visible = True
            RichTextBox1.Visible = False
            TabControl1.SelectTab("TabInterceptor")
            refreshSpitter()
        ElseIf e.Node.Name = "nodeSettingsDramelia" Then
            isLogSection = False
            panelSettings.Visible = True
            RichTextBox1.Visible = False
            TabControl1.SelectTab("TabDramelia")
            refreshSpitter()
        ElseIf e.Node.Parent.Name = "nodeDatabases" Then
            isLogSection = False
            If selectedDb <> e.Node.Text Then selectedDb = e.Node.Text
            GridsVisibility(False)
        ElseIf e.Node.Name.Substring(0, e.Node.Name.Length - 1) = "grid" Then
            isLogSection = False
            ' The database comes from the parent node's text, so clicking a grid also switches the
            ' selected database.
            If selectedDb <> e.Node.Parent.Text Then selectedDb = e.Node.Parent.Text
            selectedGrid = e.Node.Name
            Me.initGridView(selectedDb)
        Else
            GridsVisibility(False)
        End If
    End Sub
    ''' <summary>
    ''' Hiding the grids also clears the status bar; showing them leaves the status bar untouched.
    ''' </summary>
    Private Sub GridsVisibility(ByVal IsVisible As Boolean)
        If IsVisible Then
            DataGridView1.Show()
            DataGridView2.Show()
        Else
            DataGridView1.Hide()
            DataGridView2.Hide()
            StatusBar1.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' The Start/Stop buttons, ComboBox1 and lblAvvio always appear and disappear together.
    ''' </summary>
    Private Sub ButtonsVisibility(ByVal IsVisible As Boolean)
        btnStart.Visible = IsVisible
        btnStop.Visible = IsVisible
        ComboBox1.Visible = IsVisible
        lblAvvio.Visible = IsVisible
    End Sub

    ''' <summary>
    ''' Refreshes the controls for whichever service App names: it rereads that ServiceController,
    ''' updates its start type, then maps the status onto the label text and colour, the status bar,
    ''' which button is enabled, and the root node image.
    ''' </summary>
    Private Sub refreshServiceControl()
        Select Case App
            Case tsTypeApp.tsMonitorNone
                ButtonsVisibility(False)
                lblInfo.Text = ""
                StatusBar1.Text = ""
                TreeView1.Nodes("nodeRootConnection").ImageIndex = 4
            Case tsTypeApp.tsMonitorEvent
                ' ServiceController caches Status until Refresh is called, so without this the
                ' previous state would be shown.
                service.Refresh()
                SetStartType()
                ButtonsVisibility(True)
                ' The status checks below run only when a database is configured.
                If Not dbconfig Then
                    lblInfo.Text = "Servizio (JalvotroMonitorEventService) non configurato correttamente, nessun database risulta essere configurato"
                    btnStart.Enabled = False
                    btnStop.Enabled = False
                    TreeView1.Nodes("nodeRoot").ImageIndex = 1
                ElseIf service.Status = ServiceControllerStatus.Running Then
                    lblInfo.ForeColor = Color.Black
                    lblInfo.Text = "Stato del servizio (JalvotroMonitorEventService): Avviato "
                    StatusBar1.Text = "Il Servizio " + service.DisplayName + " è attualmente avviato"
                    btnStart.Enabled = False
                    btnStop.Enabled = True
                    TreeView1.Nodes("nodeRoot").ImageIndex = 0
                ElseIf service.Status = ServiceControllerStatus.Stopped Then
                    lblInfo.ForeColor = Color.Red
                    lblInfo.Text = "Stato del servizio (JalvotroMonitorEventService): Interrotto "
                    StatusBar1.Text = "Il Servizio " + service.DisplayName + " è attualmente interrotto"
                    btnStart.Enabled = True
                    btnStop.Enabled = False
                    TreeView1.Nodes("nodeRoot").ImageIndex = 1
                ElseIf service.Status = ServiceControllerStatus.StopPending Then
                    lblInfo.ForeColor = Color.Red
                    lblInfo.Text = "Stato del servizio (JalvotroMonitorEventService): In interruzione attendere la terminazione "
                    StatusBar1.Text = "Il Servizio " + service.DisplayName + " è in interruzione, attendere la fine dell'elaborazione in corso "
                    btnStart.Enabled = False
                    btnStop.Enabled = False
                    TreeView1.Nodes("nodeRoot").ImageIndex = 0
                End If
                ' The database tree is rebuilt on every refresh of this service, once databases
                ' has been loaded.
                If Not databases Is Nothing Then
                    initTree(databases)
                End If
            Case tsTypeApp.tsInterceptor
                serviceInt.Refresh()
                SetStartTypeInt()
                ButtonsVisibility(True)

                ' These are separate Ifs over one refreshed Status, so at most one of them
                ' matches. Any other status leaves the previous label, buttons and image in place.
                If serviceInt.Status = ServiceControllerStatus.Running Then
                    lblInfo.ForeColor = Color.Black
                    lblInfo.Text = "Stato del servizio (InterceptorService): Avviato "
                    StatusBar1.Text = "Il Servizio " + serviceInt.DisplayName + " è attualmente avviato"
                    btnStart.Enabled = False
                    btnStop.Enabled = True
                    TreeView1.Nodes("nodeRootInt").ImageIndex = 11
                End If
                If serviceInt.Status = ServiceControllerStatus.Stopped Then
                    lblInfo.ForeColor = Color.Red
                    lblInfo.Text = "Stato del servizio (InterceptorService): Interrotto "
                    StatusBar1.Text = "Il Servizio " + serviceInt.DisplayName + " è attualmente interrotto"
                    btnStart.Enabled = True
                    btnStop.Enabled = False
                    TreeView1.Nodes("nodeRootInt").ImageIndex = 12
                End If
                If serviceInt.Status = ServiceControllerStatus.StopPending Then
                    lblInfo.ForeColor = Color.Red
                    lblInfo.Text = "Stato del servizio (InterceptorService): In interruzione attendere la terminazione "
                    StatusBar1.Text = "Il Servizio " + serviceInt.DisplayName + " è in interruzione, attendere la fine dell'elaborazione in corso "
                    btnStart.Enabled = False
                    btnStop.Enabled = False
                    TreeView1.Nodes("nodeRootInt").ImageIndex = 11
                End If
            Case tsTypeApp.tsDramelia
                serviceDramelia.Refresh()
                SetStartTypeDramelia()
                ButtonsVisibility(True)
                ' This check is not exclusive. When the service is Running, Stopped or
                ' StopPending, the block below overwrites this message and the button states.
                If Not dbconfig Then
                    lblInfo.Text = "Servizio (Dramelia) non configurato correttamente, nessun database risulta essere configurato"
                    btnStart.Enabled = False
                    btnStop.Enabled = False
                    TreeView1.Nodes("nodeRootDramelia").ImageIndex = 14
                End If
                If serviceDramelia.Status = ServiceControllerStatus.Running Then
                    lblInfo.ForeColor = Color.Black
                    lblInfo.Text = "Stato del servizio (DrameliaService): Avviato "
                    StatusBar1.Text = "Il Servizio " + serviceDramelia.DisplayName + " è attualmente avviato"
                    btnStart.Enabled = False
                    btnStop.Enabled = True
                    TreeView1.Nodes("nodeRootDramelia").ImageIndex = 13
                End If
                If serviceDramelia.Status = ServiceControllerStatus.Stopped Then
                    lblInfo.ForeColor = Color.Red
                    lblInfo.Text = "Stato del servizio (DrameliaService): Interrotto "
                    StatusBar1.Text = "Il Servizio " + serviceDramelia.DisplayName + " è attualmente interrotto"
                    btnStart.Enabled = True
                    btnStop.Enabled = False
                    TreeView1.Nodes("nodeRootDramelia").ImageIndex = 14
                End If
                If serviceDramelia.Status = ServiceControllerStatus.StopPending Then
                    lblInfo.ForeColor = Color.Red
                    lblInfo.Text = "Stato del servizio (DrameliaService): In interruzione attendere la terminazione "
                    StatusBar1.Text = "Il Servizio " + serviceDramelia.DisplayName + " è in interruzione, attendere la fine dell'elaborazione in corso "
                    btnStart.Enabled = False
                    btnStop.Enabled = False
                    TreeView1.Nodes("nodeRootDramelia").ImageIndex = 13
                End If
            ' Any other App value changes nothing.
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Handles only two cases: tsMonitorEvent, and every other App value, which is treated as
    ''' Interceptor. The event-monitor root is addressed as the first tree node rather than by name,
    ''' and its dbconfig message can be overwritten by the status checks that follow.
    ''' </summary>
    Private Sub refreshServiceControlOriginal()
        If App = tsTypeApp.tsMonitorEvent Then
            service.Refresh()
            SetStartType()
            If Not dbconfig Then
                lblInfo.Text = "Servizio (JalvotroMonitorEventService) non configurato correttamente, nessun database risulta essere configurato"
                btnStart.Enabled = False
                btnStop.Enabled = False
                ' Nodes(0) is the first root node of the tree, whatever its name.
                TreeView1.Nodes(0).ImageIndex = 1
            End If
            If service.Status = ServiceControllerStatus.Running Then
                lblInfo.ForeColor = Color.Black
                lblInfo.Text = "Stato del servizio (JalvotroMonitorEventService): Avviato "
                StatusBar1.Text = "Il Servizio " + service.DisplayName + " è attualmente avviato"
                btnStart.Enabled = False
                btnStop.Enabled = True
                TreeView1.Nodes(0).ImageIndex = 0
            End If
            If service.Status = ServiceControllerStatus.Stopped Then
                lblInfo.ForeColor = Color.Red
                lblInfo.Text = "Stato del servizio (JalvotroMonitorEventService): Interrotto "
                StatusBar1.Text = "Il Servizio " + service.DisplayName + " è attualmente interrotto"
                btnStart.Enabled = True
                btnStop.Enabled = False
                TreeView1.Nodes(0).ImageIndex = 1
            End If
            If service.Status = ServiceControllerStatus.StopPending Then
                lblInfo.ForeColor = Color.Red
                lblInfo.Text = "Stato del servizio (JalvotroMonitorEventService): In interruzione attendere la terminazione "
                StatusBar1.Text = "Il Servizio " + service.DisplayName + " è in interruzione, attendere la fine dell'elaborazione in corso "
                btnStart.Enabled = False
                btnStop.Enabled = False
                TreeView1.Nodes(0).ImageIndex = 0
            End If
            If Not databases Is Nothing Then
                initTree(databases)
            End If
        Else
            serviceInt.Refresh()
            SetStartTypeInt()

            If serviceInt.Status = ServiceControllerStatus.Running Then
                lblInfo.ForeColor = Color.Black
                lblInfo.Text = "Stato del servizio (InterceptorService): Avviato "
                StatusBar1.Text = "Il Servizio " + serviceInt.DisplayName + " è attualmente avviato"
                btnStart.Enabled = False
                btnStop.Enabled = True
                TreeView1.Nodes("nodeRootInt").ImageIndex = 11
            End If
            If serviceInt.Status = ServiceControllerStatus.Stopped Then
                lblInfo.ForeColor = Color.Red
                lblInfo.Text = "Stato del servizio (InterceptorService): Interrotto "
                StatusBar1.Text = "Il Servizio " + serviceInt.DisplayName + " è attualmente interrotto"
                btnStart.Enabled = True
                btnStop.Enabled = False
                TreeView1.Nodes("nodeRootInt").ImageIndex = 12
            End If
            If serviceInt.Status = ServiceControllerStatus.StopPending Then
                lblInfo.ForeColor = Color.Red
                lblInfo.Text = "Stato del servizio (InterceptorService): In interruzione attendere la terminazione "
                StatusBar1.Text = "Il Servizio " + serviceInt.DisplayName + " è in interruzione, attendere la fine dell'elaborazione in corso "
                btnStart.Enabled = False
                btnStop.Enabled = False
                TreeView1.Nodes("nodeRootInt").ImageIndex = 11
            End If
        End If

    End Sub
    Private Sub btnElimina_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Close()
    End Sub
    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        ' annulla il caricamento dei dati del database e dell'eventuale metadatabase
        loadMonitorEventiSettings()
        ' loadDbSettings runs before loadDbSBSettings and both write server, user and pass. When
        ' the service-bus list is not empty, its values are the ones left in those fields.
        loadDrameliaSettings()
        loadDbSettings()
        loadDbSBSettings()
    End Sub
#End Region

#Region " Carica impostazioni DB "
    ''' <summary>
    ''' Reads every connection string from configfile. The first string supplies server, user and
    ''' password. Every string contributes its database name, and the names fill the list box, the
    ''' databases field and the tree.
    ''' </summary>
    Private Sub loadDbSettings()
        Dim ss As New ArrayList()
        Dim sdb As New ArrayList()
        Dim cnstr As String

        ' The parsing below relies on each string having at least five ";"-separated segments in a
        ' fixed order.
        ss = SetConfig.getAllConStrings(configfile)

        If ss.Count > 0 Then
            lstDatabaseName.Clear()
            cnstr = ss.Item(0)
            ' The value after "=" in the second segment is taken; a segment such as "Server=SRV1"
            ' gives "SRV1".
            server = cnstr.Split(";")(1).Split("=")(1)
            txbServer.Text = server
            user = cnstr.Split(";")(2).Split("=")(1)
            txbUtente.Text = user
            ' Substring(4) drops the first four characters of the fourth segment, which fits a
            ' three-letter key plus "=" and also keeps any "=" inside the value.
            pass = cnstr.Split(";")(3).Substring(4)
            ' The field pass keeps the encrypted text and only the text box shows the decrypted
            ' value.
            txbPassword.Text = crypt.DecryptData(pass)
            Dim elem As String()
            For Each d As String In ss
                elem = d.Split(";")
                ' The database name is the value of the fifth segment of each string.
                sdb.Add(elem(4).Split("=")(1))
            Next
            databases = sdb
            For Each db As String In sdb
                lstDatabaseName.Items.Add(db)
            Next
            ' inizializza il treview dei database
            initTree(databases)
            ' dbconfig is what refreshServiceControl checks before showing any status for the
            ' event-monitor and Dramelia services.
            dbconfig = True
        Else
            ' With no connection strings the list box, the databases field and the tree keep
            ' whatever they held before.
            dbconfig = False
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Loads the service-bus connection strings into SBList and the schedule settings into the
    ''' service-bus controls. It also sets pathLogSB and resets the tree with an empty list.
    ''' </summary>
    Private Sub loadDbSBSettings()
        Dim cnstr As String

        sbDatabaseList = SetConfig.getAllConStrings(configfileServiceBus)

        If sbDatabaseList.Count > 0 Then
            SBList.Clear()
            cnstr = sbDatabaseList.Item(0)
            ' Unlike loadDbSettings, the server comes from the first segment here, while user and
            ' password use the same positions as there.
            server = cnstr.Split(";")(0).Split("=")(1)
            ' The text boxes are emptied rather than filled; the parsed values only go to the
            ' shared fields.
            SBServerTxt.Text = ""
            user = cnstr.Split(";")(2).Split("=")(1)
            SBUserTxt.Text = ""
            pass = cnstr.Split(";")(3).Substring(4)
            SBPasswordTxt.Text = ""
            SBDatabaseTxt.Text = ""

            For Each riga As String In sbDatabaseList
                Dim elem() As String = riga.Split(";")
                ' Each entry joins the values of the first two segments; for example "A=x;B=y;..."
                ' is shown as "x > y".
                SBList.Items.Add(elem(0).Split("=")(1) & " > " & elem(1).Split("=")(1))
            Next

        End If

        Dim sbConfigList As New ArrayList
        ' Any exception is swallowed and sbConfigList stays as the empty list created above, which
        ' leads to the warning in the status bar.
        Try
            sbConfigList = SetConfig.GetAllElementsByService("appSettings", "ServiceBus", configfileServiceBus)
        Catch ex As Exception
        End Try

        If sbConfigList.Count = 0 Then
            StatusBar1.Text = "Il Servizio Service Bus potrebbe non essere configurato correttamente"
        Else
            If sbConfigList.Count > 0 Then
                ' Item(0) selects the schedule mode: 1 means every N minutes, with N in Item(1),
                ' and 2 means once a day at the time in Item(1), with the last run in Item(2).
                Dim checker As Integer = sbConfigList.Item(0)

                If checker = 1 Then
                    SBOgniMinRb.Checked = True
                    SBOgniMinutiTxt.Text = sbConfigList.Item(1)
                ElseIf checker = 2 Then
                    SBOgniGiornoRb.Checked = True
                    ' The daily time is split on ":", so "07:30" gives 07 hours and 30 minutes; a
                    ' value without ":" throws.
                    SBOgniGiornoOreTxt.Text = CStr(sbConfigList.Item(1)).Split(":")(0)
                    SBOgniGiornoMinTxt.Text = CStr(sbConfigList.Item(1)).Split(":")(1)
                    SBUltimaEsecTxt.Text = sbConfigList.Item(2)
                End If
                ' Item(3) is the log folder; when it is empty the log path falls back to basePath.
                SBLogFolderTxt.Text = sbConfigList.Item(3)
                If Not String.IsNullOrEmpty(SBLogFolderTxt.Text) Then
                    pathLogSB = SBLogFolderTxt.Text
                Else
                    pathLogSB = basePath
                End If
                ' The tree is initialised with an empty list after the settings are loaded.
                initTree(New ArrayList)
            End If
        End If
    End Sub
End Class
