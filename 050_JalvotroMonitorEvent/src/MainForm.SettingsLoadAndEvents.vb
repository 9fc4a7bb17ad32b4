' Reads the service settings through SetConfig and fills the form's scheduling controls, then
' handles the form's UI events: schedule radio buttons refresh which controls are enabled, focus
' changes highlight fields, and any edit enables the save button. The loaders set the shared
' pathLog field, and the tree's context-menu handlers later read it to find log files to delete.
' The Interceptor and Dramelia log folders come from confInt and pathLogDramelia instead. The
' write* helpers build a daily file name and pass it to writeTxtFile, which appends one
' timestamped line per call.
Imports System.ServiceProcess
Imports System.IO
Imports System.IO.StreamReader
Imports System.IO.StreamWriter
Imports System.Diagnostics
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Data
Imports System.Windows.Forms
Imports SolraDex.Interceptor.PropertyCodes
Imports SolraDex.Interceptor

Imports System.Xml.Serialization
Imports System.Threading


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills the controls from the appSettings elements tagged for MonitorEventi, and reads their
    ''' meaning from how many there are. One element is only the log folder. Four elements are mode,
    ''' value, last run and log folder for a single schedule. More than four are the full layout:
    ''' single mode, value, last run, group mode, value, last run, log folder, and optionally months
    ''' to keep. Mode 1 is an interval and mode 2 is daily at hh:mm, so "2","08:30" selects
    ''' rbtnDaySingle with hours 08 and minutes 30.
    ''' </summary>
    Private Sub loadMonitorEventiSettings()

        Dim allelem As ArrayList = New ArrayList()
        'carico i vari riferimenti per tutti gli applicativi di tipo Monitor eventi

        Try

            ' Any exception is swallowed, so allelem stays the empty list created above and the
            ' count-0 branch runs.
            allelem = SetConfig.GetAllElementsByService("appSettings", "MonitorEventi", configfile)

        Catch ex As Exception

        End Try

        Dim strService() As String

        ' With no settings, file deletion is switched off, retention is reset to 1, and the status
        ' bar warns. pathLog is not touched on this path.
        If allelem.Count = 0 Then
            Me.chkDelFilesEventi.Checked = False
            Me.txtMesiToPreserveEventi.Text = 1
            StatusBar1.Text = "Il Servizio JalvotroMonitorEventService potrebbe non essere configurato correttamente"
        Else
            If allelem.Count > 0 Then
                ' With a single element, both schedule groups are disabled because only the log
                ' folder is configured.
                If allelem.Count = 1 Then
                    disableAllControlInAGroup(GroupBox3)
                    disableAllControlInAGroup(GroupBox4)
                    txbFilelog.Text = allelem.Item(0)
                End If


                ' In the four-element form, GetNoticeNumber decides whether the one schedule
                ' belongs to the single or the group block. Any other notice value fills neither
                ' block, but the log folder is still set.
                If allelem.Count = 4 Then
                    Dim noticeNumber As String = SetConfig.GetNoticeNumber(configfile)
                    Dim r2 As Integer
                    ' The string element is converted to Integer implicitly. A non-numeric value
                    ' raises an exception here, which this method does not catch.
                    r2 = allelem.Item(0)
                    If noticeNumber.Equals("notice1") Then

                        If r2 = 1 Then
                            Me.rbtnIntSingle.Checked = True
                            ' The interval may be stored as "a:b" and is split into two boxes; a
                            ' value with no colon puts "0" in the second box. For example, "15"
                            ' gives 15 and 0, and "1:30" gives 1 and 30.
                            strService = allelem.Item(1).Split(":")
                            Me.txbIntSingle.Text = strService(0)
                            If strService.Length > 1 Then Me.txbIntSingle2.Text = strService(1) Else Me.txbIntSingle2.Text = "0"
                        ElseIf r2 = 2 Then
                            Me.rbtnDaySingle.Checked = True
                            ' A daily value must contain a colon; without one, index 1 of the
                            ' split raises IndexOutOfRangeException.
                            Me.txbHoursSingle.Text = allelem.Item(1).Split(":")(0)
                            Me.txbMinutesSingle.Text = allelem.Item(1).Split(":")(1)
                            Me.txbLastExecSingle.Text = allelem.Item(2)
                        End If
                    ElseIf noticeNumber.Equals("notice2") Then
                        If r2 = 1 Then
                            Me.rbtnIntGroup.Checked = True
                            ' The group interval is copied whole, unlike the single interval,
                            ' which is split on a colon.
                            Me.txbIntGroup.Text = allelem.Item(1)
                        ElseIf r2 = 2 Then
                            Me.rbtnDayGroup.Checked = True
                            Me.txbHoursGroup.Text = allelem.Item(1).Split(":")(0)
                            Me.txbMinutesGroup.Text = allelem.Item(1).Split(":")(1)
                            Me.txbLastExecGroup.Text = allelem.Item(2)
                        End If
                    End If
                    Me.txbFilelog.Text = allelem.Item(3)
                End If
                ' Full layout: items 0 to 2 describe the single schedule, items 3 to 5 the group
                ' schedule, item 6 the log folder and item 7 the retention. Both blocks are filled
                ' independently, each from its own mode value.
                If allelem.Count > 4 Then
                    Dim r2 As Integer = allelem.Item(0)
                    Dim r3 As Integer = allelem.Item(3)
                    If r2 = 1 Then
                        Me.rbtnIntSingle.Checked = True
                        strService = allelem.Item(1).Split(":")
                        Me.txbIntSingle.Text = strService(0)
                        If strService.Length > 1 Then Me.txbIntSingle2.Text = strService(1) Else Me.txbIntSingle2.Text = "0"
                    ElseIf r2 = 2 Then
                        Me.rbtnDaySingle.Checked = True
                        Me.txbHoursSingle.Text = allelem.Item(1).Split(":")(0)
                        Me.txbMinutesSingle.Text = allelem.Item(1).Split(":")(1)
                        Me.txbLastExecSingle.Text = allelem.Item(2)
                    End If
                    If r3 = 1 Then
                        Me.rbtnIntGroup.Checked = True
                        Me.txbIntGroup.Text = allelem.Item(4)
                    ElseIf r3 = 2 Then
                        Me.rbtnDayGroup.Checked = True
                        Me.txbHoursGroup.Text = allelem.Item(4).Split(":")(0)
                        Me.txbMinutesGroup.Text = allelem.Item(4).Split(":")(1)
                        Me.txbLastExecGroup.Text = allelem.Item(5)
                    End If
                    Me.txbFilelog.Text = allelem.Item(6)

                    ' An eighth element other than "0" enables deletion and keeps that many
                    ' months; for example, "6" checks the box and shows 6. A missing or "0" value
                    ' unchecks the box, disables the field and shows 1.
                    If allelem.Count > 7 AndAlso allelem(7) <> "0" Then
                        chkDelFilesEventi.Checked = True
                        txtMesiToPreserveEventi.Enabled = True
                        txtMesiToPreserveEventi.Text = allelem(7)
                    Else
                        txtMesiToPreserveEventi.Text = 1
                        chkDelFilesEventi.Checked = False
                        txtMesiToPreserveEventi.Enabled = False
                    End If
                End If
                ' pathLog falls back to basepath when no log folder was read. The delete handlers
                ' build file paths from pathLog.
                If Not String.IsNullOrEmpty(txbFilelog.Text) Then
                    pathLog = txbFilelog.Text
                Else
                    pathLog = basepath
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Same element layout and control mapping as loadMonitorEventiSettings, but it reads every
    ''' appSettings element through GetAllElement. It has no try/catch, so a read failure reaches
    ''' the caller. It does not handle the eighth (retention) element, and with zero elements it
    ''' only sets the status bar text.
    ''' </summary>
    Private Sub loadappSettngs()
        Dim allelem As ArrayList
        allelem = SetConfig.GetAllElement("appSettings", configfile)
        Dim strService() As String
        If allelem.Count = 0 Then

            StatusBar1.Text = "Il Servizio JalvotroMonitorEventService potrebbe non essere configurato correttamente"
        Else
            If allelem.Count > 0 Then
                If allelem.Count = 1 Then
                    disableAllControlInAGroup(GroupBox3)
                    disableAllControlInAGroup(GroupBox4)
                    txbFilelog.Text = allelem.Item(0)

                End If


                If allelem.Count = 4 Then
                    Dim noticeNumber As String = SetConfig.GetNoticeNumber(configfile)
                    Dim r2 As Integer
                    r2 = allelem.Item(0)
                    If noticeNumber.Equals("notice1") Then

                        If r2 = 1 Then
                            Me.rbtnIntSingle.Checked = True
                            strService = allelem.Item(1).Split(":")
                            Me.txbIntSingle.Text = strService(0)
                            If strService.Length > 1 Then Me.txbIntSingle2.Text = strService(1) Else Me.txbIntSingle2.Text = "0"
                        ElseIf r2 = 2 Then
                            Me.rbtnDaySingle.Checked = True
                            Me.txbHoursSingle.Text = allelem.Item(1).Split(":")(0)
                            Me.txbMinutesSingle.Text = allelem.Item(1).Split(":")(1)
                            Me.txbLastExecSingle.Text = allelem.Item(2)
                        End If
                    ElseIf noticeNumber.Equals("notice2") Then
                        If r2 = 1 Then
                            Me.rbtnIntGroup.Checked = True
                            Me.txbIntGroup.Text = allelem.Item(1)
                        ElseIf r2 = 2 Then
                            Me.rbtnDayGroup.Checked = True
                            Me.txbHoursGroup.Text = allelem.Item(1).Split(":")(0)
                            Me.txbMinutesGroup.Text = allelem.Item(1).Split(":")(1)
                            Me.txbLastExecGroup.Text = allelem.Item(2)
                        End If
                    End If
                    Me.txbFilelog.Text = allelem.Item(3)
                End If
                If allelem.Count > 4 Then
                    Dim r2 As Integer = allelem.Item(0)
                    Dim r3 As Integer = allelem.Item(3)
                    If r2 = 1 Then
                        Me.rbtnIntSingle.Checked = True
                        strService = allelem.Item(1).Split(":")
                        Me.txbIntSingle.Text = strService(0)
                        If strService.Length > 1 Then Me.txbIntSingle2.Text = strService(1) Else Me.txbIntSingle2.Text = "0"
                    ElseIf r2 = 2 Then
                        Me.rbtnDaySingle.Checked = True
                        Me.txbHoursSingle.Text = allelem.Item(1).Split(":")(0)
                        Me.txbMinutesSingle.Text = allelem.Item(1).Split(":")(1)
                        Me.txbLastExecSingle.Text = allelem.Item(2)
                    End If
                    If r3 = 1 Then
                        Me.rbtnIntGroup.Checked = True
                        Me.txbIntGroup.Text = allelem.Item(4)
                    ElseIf r3 = 2 Then
                        Me.rbtnDayGroup.Checked = True
                        Me.txbHoursGroup.Text = allelem.Item(4).Split(":")(0)
                        Me.txbMinutesGroup.Text = allelem.Item(4).Split(":")(1)
                        Me.txbLastExecGroup.Text = allelem.Item(5)
                    End If
                    Me.txbFilelog.Text = allelem.Item(6)
                End If
                If Not String.IsNullOrEmpty(txbFilelog.Text) Then
                    pathLog = txbFilelog.Text
                Else
                    pathLog = basepath
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Each schedule radio button re-evaluates enablement through refreshControl. The same
    ''' CheckedChanged events also reach ChangeStatus, which enables the save button.
    ''' </summary>
    Private Sub rbtnDisableSingle_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnDisableSingle.CheckedChanged
        refreshControl()
    End Sub

    Private Sub rbtnIntSingle_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnIntSingle.CheckedChanged
        refreshControl()
    End Sub

    Private Sub rbtnDaySingle_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnDaySingle.CheckedChanged
        refreshControl()
    End Sub

    Private Sub rbtnDisableGroup_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnDisableGroup.CheckedChanged
        refreshControl()
    End Sub

    Private Sub rbtnIntGroup_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnIntGroup.CheckedChanged
        refreshControl()
    End Sub

    Private Sub rbtnDayGroup_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnDayGroup.CheckedChanged
        refreshControl()
    End Sub

    Private Sub rbtnDisableAcqDramelia_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnDisableAcqDramelia.CheckedChanged
        refreshControlDramelia()
    End Sub

    Private Sub rbtnIntAcqDramelia_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnIntAcqDramelia.CheckedChanged
        refreshControlDramelia()
    End Sub

    Private Sub rbtnDayAcqDramelia_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnDayAcqDramelia.CheckedChanged
        refreshControlDramelia()
    End Sub

    ''' <summary>
    ''' These three handlers have no Handles clause, so they run only if attached with AddHandler.
    ''' </summary>
    Private Sub rbtnDisableDwnlDramelia_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        refreshControlDramelia()
    End Sub

    Private Sub rbtnIntDwnlDramelia_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        refreshControlDramelia()
    End Sub

    Private Sub rbtnDayDwnlDramelia_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        refreshControlDramelia()
    End Sub
    Private Sub SplitContainer2_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer2.SplitterMoved
        Me.TabControl1.Refresh()
    End Sub

    ''' <summary>
    ''' Without a Handles clause this does not receive SplitContainer1 events;
    ''' SplitContainer1_SplitterMoved_1 handles them.
    ''' </summary>
    Private Sub SplitContainer1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs)
        Me.TabControl1.Refresh()
    End Sub

    ''' <summary>
    ''' Makes sure a non-empty log folder ends with a backslash, because the log helpers and delete
    ''' handlers add file names straight onto it; "C:\Log" becomes "C:\Log\". The colour is reset
    ''' here because txbFilelog is not in the shared Leave handler's list.
    ''' </summary>
    Private Sub txbFilelog_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txbFilelog.Leave

        If txbFilelog.Text <> "" Then
            Dim val As String = txbFilelog.Text
            If val(val.Length - 1) = "\" Then
            Else
                val += "\"
            End If
            txbFilelog.Text = val
        End If
        sender.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' One Enter handler for many controls; sender is late-bound, so any control with a BackColor
    ''' property works.
    ''' </summary>
    Private Sub txbIntSingle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txbIntSingle.Enter, txtLastExecAcqDramelia.Enter, txbFilelog.Enter, txbLastExecGroup.Enter, txbLastExecSingle.Enter, txbHoursSingle.Enter, lstDatabaseName.Enter, txbDatabase.Enter, txbPassword.Enter, txbUtente.Enter, txbServer.Enter, txbMinutesSingle.Enter, txbIntGroup.Enter, txbHoursGroup.Enter, txbMinutesGroup.Enter, txtMinuteAcqDramelia.Enter, txtHourAcqDramelia.Enter, txtIntAcqDramelia.Enter
        sender.BackColor = Color.LightYellow
    End Sub

    Private Sub txbIntSingle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txbIntSingle.Leave, txtLastExecAcqDramelia.Leave, txbLastExecSingle.Leave, txbHoursSingle.Leave, txbMinutesSingle.Leave, txbLastExecGroup.Leave, txbHoursGroup.Leave, txbMinutesGroup.Leave, lstDatabaseName.Leave, txbDatabase.Leave, txbPassword.Leave, txbUtente.Leave, txbServer.Leave, txbIntGroup.Leave, txtMinuteAcqDramelia.Leave, txtHourAcqDramelia.Leave, txtIntAcqDramelia.Leave
        sender.BackColor = Color.White
    End Sub

    Private Sub AvviaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AvviaToolStripMenuItem.Click
        StartService()
    End Sub

    Private Sub InterrompiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InterrompiToolStripMenuItem.Click
        StopService()
    End Sub
    ''' <summary>
    ''' Places the first splitter 120 pixels below the tab control's height and the second at half
    ''' the form width; a width of 800 gives 400. Any exception, such as a distance outside the
    ''' allowed range, is ignored.
    ''' </summary>
    Private Sub refreshSpitter()
        Try
            SplitContainer1.SplitterDistance = TabControl1.Height + 120
            SplitContainer2.SplitterDistance = Me.Width - (Me.Width * 50 / 100)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Deletes the one selected log file after confirmation. The folder is chosen from the name of
    ''' the selected node's parent, so the selection must be a child node. Afterwards, the tree is
    ''' rebuilt when databases is set.
    ''' </summary>
    Private Sub EliminaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EliminaToolStripMenuItem.Click
        Dim result As DialogResult = MessageBox.Show("Eliminare definitivamente il file di log " + TreeView1.SelectedNode.Text + "?", "Avviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If result = DialogResult.Yes Then
            Dim pathFile As String = ""
            Select Case TreeView1.SelectedNode.Parent.Name

                Case "nodeLogApplication"
                    pathFile = pathLog
                Case "nodeLogError"
                    pathFile = pathLog
                Case "nodeLogInt"
                    ' Interceptor logs use confInt.PercorsoFileLog with a trailing backslash
                    ' added; when it is empty, they use Interceptor\Log\ under the application
                    ' base directory.
                    pathFile = IIf(confInt.PercorsoFileLog <> "", confInt.PercorsoFileLog + "\", AppDomain.CurrentDomain.BaseDirectory + "Interceptor\Log\")
                Case "nodeLogDramelia"
                    pathFile = pathLogDramelia
            End Select
            ' An unknown parent name leaves pathFile empty, so nothing is deleted and no message
            ' is shown.
            If pathFile <> "" Then
                Dim infile As String = pathFile + TreeView1.SelectedNode.Text
                If System.IO.File.Exists(infile) = True Then
                    System.IO.File.Delete(infile)
                    RichTextBox1.Clear()
                Else
                    MsgBox("File non presente :" + infile, vbCritical)
                End If
                If databases Is Nothing Then
                Else
                    initTree(databases)
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes every file in the log folder whose name starts with the same first four characters
    ''' as the selected file, except the selected file itself. Selecting LogMonitorEventi_X.txt
    ''' matches "LogM*", so the Error_ files in the same folder ("Erro*") are kept. A selected name
    ''' shorter than four characters makes Substring throw.
    ''' </summary>
    Private Sub EliminaTuttiTranneIlNodoSelezionatoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EliminaTuttiTranneIlNodoSelezionatoToolStripMenuItem.Click
        Dim pathFile As String = ""
        Select Case TreeView1.SelectedNode.Parent.Name

            Case "nodeLogApplication"
                pathFile = pathLog
            Case "nodeLogError"
                pathFile = pathLog
            Case "nodeLogInt"
                pathFile = IIf(confInt.PercorsoFileLog <> "", confInt.PercorsoFileLog + "\", AppDomain.CurrentDomain.BaseDirectory + "Interceptor\Log\")
            Case "nodeLogDramelia"
                pathFile = pathLogDramelia
        End Select
        ' The folder is checked before the confirmation dialog, so an unconfigured folder never
        ' reaches deletion.
        If pathFile = "" Then
            MessageBox.Show("Attenzione percorso file di log non impostato" + vbCrLf + "configurare correttamente il programma prima di proseguire", "Avviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        Dim result As DialogResult = MessageBox.Show("Eliminare definitivamente tutti file di log tranne quello selezionato " + TreeView1.SelectedNode.Text + "?", "Avviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If result = DialogResult.Yes Then
            Dim fileLog As String = TreeView1.SelectedNode.Text

            ' The folder is resolved again with the same mapping as above, so it produces the same
            ' path.
            Select Case TreeView1.SelectedNode.Parent.Name

                Case "nodeLogApplication"
                    pathFile = pathLog
                Case "nodeLogError"
                    pathFile = pathLog
                Case "nodeLogInt"
                    pathFile = IIf(confInt.PercorsoFileLog <> "", confInt.PercorsoFileLog + "\", AppDomain.CurrentDomain.BaseDirectory + "Interceptor\Log\")
                Case "nodeLogDramelia"
                    pathFile = pathLogDramelia
            End Select
            Dim info As New System.IO.DirectoryInfo(pathFile)
            If System.IO.File.Exists(pathFile + fileLog) = True Then
                Dim Counter As Integer
                ' Counter is taken before deleting, so the reported count is the number of matches
                ' minus the kept file, even when some deletions failed.
                Counter = info.GetFiles(fileLog.Substring(0, 4) + "*").Length
                For Each file As System.IO.FileInfo In info.GetFiles(fileLog.Substring(0, 4) + "*")
                    If file.Name = fileLog Then

                    Else
                        Try
                            file.Delete()
                        Catch ex As Exception
                            ' A file that cannot be deleted is logged to the error log and the
                            ' loop continues with the next file.
                            writeErrorLog("Errore durante la rimozione " + ex.Message)
                        End Try
                    End If
                Next
                MsgBox("Rimossi " + CStr(Counter - 1) + " file", vbInformation)
                If databases Is Nothing Then
                Else
                    initTree(databases)
                End If
            Else
                MsgBox("Errore durante la rimozione ", vbCritical)
            End If

        End If
    End Sub

    ''' <summary>
    ''' F5 reloads service state and the grid only while a grid1, grid2 or grid3 node is selected.
    ''' SelectedNode must not be Nothing when F5 is pressed.
    ''' </summary>
    Private Sub MainForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F5 Then
            If TreeView1.SelectedNode.Name.Equals("grid1") Or TreeView1.SelectedNode.Name.Equals("grid2") Or TreeView1.SelectedNode.Name.Equals("grid3") Then
                Me.refreshServiceControl()

                If Not String.IsNullOrEmpty(selectedDb) Then
                    Me.initGridView(selectedDb)
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' On right-click, selects the row under the cursor and opens the grid context menu there. A
    ''' click outside any row gives RowIndex -1, which throws; the exception is swallowed and no
    ''' menu appears.
    ''' </summary>
    Private Sub DataGridView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick, DataGridView2.MouseClick
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Dim hti As System.Windows.Forms.DataGridView.HitTestInfo = sender.HitTest(e.X, e.Y)

                ' Only the first selected row is cleared before the clicked row is selected.
                If sender.SelectedRows.Count > 0 Then
                    sender.SelectedRows(0).Selected = False
                End If

                sender.Rows(hti.RowIndex).Selected = True

                Me.cmnuDataGrid.Show(sender, New System.Drawing.Point(e.X, e.Y))
            End If
        Catch

        End Try
    End Sub


    ''' <summary>
    ''' Stores the selected value as the start type to apply later.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        selectedStartType = ComboBox1.SelectedValue
    End Sub

    ''' <summary>
    ''' Maps the Interceptor service start type to a combo index by subtracting 2: a value of 2
    ''' selects the first item, 3 the second, and so on.
    ''' </summary>
    Private Sub SetStartTypeInt()
        Dim filterIndex As Integer = GetServiceStartType("InterceptorEventService")
        ComboBox1.SelectedIndex = filterIndex - 2
    End Sub

    ''' <summary>
    ''' Shows the service start type as a StartType item. It defaults to Disabilitato, and Finally
    ''' always applies the result, so a lookup failure leaves the combo on Disabilitato.
    ''' </summary>
    Private Sub SetStartType()
        Dim filterIndex As Integer = GetServiceStartType("JalvotroMonitorEventService")
        Dim result As StartType = CType(StartType.Disabilitato, StartType)
        Try
            result = CType(GetServiceStartType("JalvotroMonitorEventService"), StartType)
        Catch e As Exception
            Debug.WriteLine(e.Message)
        Finally
            ComboBox1.SelectedItem = result
        End Try
    End Sub

    ''' <summary>
    ''' Same as SetStartType for DrameliaService, writing into the same ComboBox1.
    ''' </summary>
    Private Sub SetStartTypeDramelia()
        Dim filterIndex As Integer = GetServiceStartType("DrameliaService")
        Dim result As StartType = CType(StartType.Disabilitato, StartType)
        Try
            result = CType(GetServiceStartType("DrameliaService"), StartType)
        Catch e As Exception
            Debug.WriteLine(e.Message)
        Finally
            ComboBox1.SelectedItem = result
        End Try
    End Sub

    ''' <summary>
    ''' The settings panel is redrawn only when the splitter sits more than 100 pixels below the tab
    ''' control's height.
    ''' </summary>
    Private Sub SplitContainer1_SplitterMoved_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        If Me.SplitContainer1.SplitterDistance > Me.TabControl1.Height + 100 Then
            panelSettings.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' The Service Bus schedule radio buttons share one handler that refreshes their dependent
    ''' controls.
    ''' </summary>
    Private Sub ChangeSBCheck(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SBOgniMinRb.CheckedChanged, SBOgniGiornoRb.CheckedChanged, SBDisabilitataRB.CheckedChanged

        refreshSBControl()
    End Sub

    ''' <summary>
    ''' Any edit in the listed controls enables the save button for the four listed application
    ''' types. Other types leave the button as it is, and this handler never disables it.
    ''' </summary>
    Private Sub ChangeStatus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txbPassword.TextChanged, txbUtente.TextChanged, txbServer.TextChanged, txbDatabase.TextChanged, btnRemove.Click, txbIntSingle.TextChanged, txtIntAcqDramelia.TextChanged, rbtnDisableSingle.CheckedChanged, rbtnIntSingle.CheckedChanged, rbtnDaySingle.CheckedChanged, ComboBox1.SelectedIndexChanged, rbtnIntGroup.CheckedChanged, rbtnDayGroup.CheckedChanged, rbtnDisableGroup.CheckedChanged, txbFilelog.TextChanged, txbIntGroup.TextChanged, txbHoursGroup.TextChanged, txbMinutesGroup.TextChanged, txbLastExecGroup.TextChanged, txbLastExecSingle.TextChanged, txbHoursSingle.TextChanged, txbMinutesSingle.TextChanged, txtLastExecAcqDramelia.TextChanged, txtHourAcqDramelia.TextChanged, txtMinuteAcqDramelia.TextChanged, rbtnIntAcqDramelia.CheckedChanged, rbtnDayAcqDramelia.CheckedChanged, rbtnDisableAcqDramelia.CheckedChanged, txtLogDramelia.TextChanged, SBUltimaEsecTxt.TextChanged, SBOgniGiornoOreTxt.TextChanged, SBOgniGiornoMinTxt.TextChanged, SBOgniMinutiTxt.TextChanged, SBDisabilitataRB.CheckedChanged, SBOgniMinRb.CheckedChanged, SBOgniGiornoRb.CheckedChanged, SBAddBtn.Click, SBRemoveBtn.Click, txbIntSingle2.TextChanged, txtMesiToPreserveEventi.TextChanged, chkDelFilesEventi.CheckedChanged
        If App = tsTypeApp.tsMonitorEvent Or App = tsTypeApp.tsDramelia Or App = tsTypeApp.tsMonitorNone Or App = tsTypeApp.tsServiceBus Then
            Me.btnRegistra.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Double-clicking a cell in column 12 opens that path in Notepad. The path is quoted so spaces
    ''' survive, and header clicks (RowIndex -1) are ignored.
    ''' </summary>
    Private Sub DataGridView2_CellDblClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellDoubleClick
        Dim fileName As String = String.Empty
        If e.ColumnIndex = 12 AndAlso e.RowIndex >= 0 Then 'LogPath column

            fileName = DataGridView2.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            If System.IO.File.Exists(fileName) Then
                Process.Start("notepad.exe", """" + fileName + """")
            Else
                MessageBox.Show("File non trovato", "Impossibile aprire il file", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Compares full names with the arguments swapped, so sorting with it orders files in
    ''' descending name order; "b.txt" comes before "a.txt".
    ''' </summary>
    Function CompareFileByName(ByVal f1 As IO.FileInfo, ByVal f2 As IO.FileInfo) As Integer
        CompareFileByName = String.Compare(f2.FullName, f1.FullName)
    End Function
    ''' <summary>
    ''' Recursively selects the first node whose text contains strSearchValue and whose parent's
    ''' text contains strNodeParent, ignoring case through ToUpper. Root nodes have no parent, so
    ''' only child nodes can match. The shared nodefound flag stops the outer loops once the
    ''' recursion finds a match, and a non-matching node resets it to False. An exception on one
    ''' node skips only that node.
    ''' </summary>
    Private Sub SearchNode(ByVal nodes As TreeNodeCollection, _
     ByVal strSearchValue As String, ByVal strNodeParent As String)
        ' Search nodes using recursion. 
        Dim i As Integer
        For i = 0 To nodes.Count - 1
            Try
                If nodes.Item(i).Text.ToUpper.Contains(strSearchValue.ToUpper) Then
                    If Not (nodes.Item(i).Parent Is Nothing) Then
                        If nodes.Item(i).Parent.Text.ToUpper.Contains(strNodeParent.ToUpper) Then
                            TreeView1.SelectedNode = nodes.Item(i)
                            TreeView1.Select()
                            nodefound = True
                            Exit For
                        End If
                    End If
                Else
                    nodefound = False
                End If
                SearchNode(nodes.Item(i).Nodes, strSearchValue, strNodeParent)
                If nodefound Then
                    Exit For
                End If
            Catch ex As Exception
            End Try
        Next
    End Sub
    ''' <summary>
    ''' File name is the log folder, then LogMonitorEventi_, then the date as eight digits
    ''' (yyyyMMdd), then .txt. It relies on the trailing backslash that txbFilelog_Leave adds.
    ''' </summary>
    Private Sub writeLog(ByVal strMessage As String)
        Dim path As String = txbFilelog.Text
        Dim instr As String = "LogMonitorEventi_"
        Dim strloginterceptor As String
        strloginterceptor = path + instr + Now.Date.ToString("yyyyMMdd") + ".txt"
        writeTxtFile(strMessage, strloginterceptor)
    End Sub

    Private Sub writeLogInterceptor(ByVal strMessage As String)
        ' The backslash before the name comes from instr, so the configured Interceptor folder
        ' needs none. These files have no underscore and use the .log extension.
        Dim path As String = IIf(confInt.PercorsoFileLog <> "", confInt.PercorsoFileLog, AppDomain.CurrentDomain.BaseDirectory + "Interceptor\Log\")
        Dim instr As String = "\LogInterceptor"
        Dim strloginterceptor As String
        strloginterceptor = path + instr + Now.Date.ToString("yyyyMMdd") + ".log"
        writeTxtFile(strMessage, strloginterceptor)
    End Sub

    ''' <summary>
    ''' Dramelia logs go in the folder typed in txtLogDramelia, which must end with a backslash for
    ''' the name to attach correctly.
    ''' </summary>
    Private Sub writeLogDramelia(ByVal strMessage As String)
        Dim path As String = txtLogDramelia.Text
        Dim instr As String = "LogDramelia_"
        Dim strloginterceptor As String
        strloginterceptor = path + instr + Now.Date.ToString("yyyyMMdd") + ".txt"
        writeTxtFile(strMessage, strloginterceptor)
    End Sub

    ''' <summary>
    ''' Error lines go in the same folder as the application log, under an Error_ prefix. That
    ''' prefix is why the delete-others handler keeps them apart from LogMonitorEventi_ files.
    ''' </summary>
    Private Sub writeErrorLog(ByVal strMessage As String)
        Dim path As String = txbFilelog.Text
        Dim strLogError As String = path + "Error_LogMonitorEventi_" + Now.Date.ToString("yyyyMMdd") + ".txt"
        writeTxtFile(strMessage, strLogError)
    End Sub

    ''' <summary>
    ''' Opens the file in Append mode, creating it if missing, with FileShare.None, so a concurrent
    ''' open of the same file raises IOException. Each call writes one line made of DateTime.Now, "
    ''' - " and the message. Errors such as a missing folder are not caught here and reach the
    ''' caller.
    ''' </summary>
    Private Sub writeTxtFile(ByVal strMessage As String, ByVal strLogFile As String)
        myFileStream = New FileStream(strLogFile, FileMode.Append, FileAccess.Write, FileShare.None)
        Dim myWriter As StreamWriter = New StreamWriter(myFileStream)
        myWriter.WriteLine(System.DateTime.Now.ToString + " - " + strMessage)
        myWriter.Close()
        myFileStream.Close()
    End Sub

End Class
