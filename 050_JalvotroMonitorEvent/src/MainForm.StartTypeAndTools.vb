' Part of the main form that manages Windows services, Interceptor configuration, a Technology
' Provider notification test, log folder pickers and a SmartButler database list. ChangeStartType
' and GetServiceStartType call the Service Control Manager through P/Invoke declarations to set or
' read a service's start type. The form's App field links the parts: TabControl1_Click sets it
' from the selected tab, and ChangeStartType uses it to pick the service name. The SmartButler
' handlers keep SBList.Items and sbDatabaseList in step by index, with display text in one and
' encrypted connection strings in the other. FolderBrowserDialog1 is shared by every folder
' picker, so each one first sets SelectedPath to its own text box.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Security.Cryptography
Imports System.ServiceProcess
Imports SolraDex.Interceptor.GestioneConfigurazione

Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Text
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports SolraDex.Interceptor
Imports TeamPortalWSClient


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "vars"

#End Region

#Region "Controls"

#End Region

#Region "Types"

    Private Enum noticeType
        realtime = 0
        riepilogativa = 1
        disable = 2
    End Enum

    ''' <summary>
    ''' Values 2, 3 and 4 are the Win32 service start codes for automatic, demand and disabled
    ''' start, the same numbers ChangeServiceConfig takes and QUERY_SERVICE_CONFIG.dwStartType
    ''' returns.
    ''' </summary>
    Private Enum StartType
        Automatico = 2
        Manuale = 3
        Disabilitato = 4
    End Enum

    ''' <summary>
    ''' The App field holds one of these values. tsMonitorNone stands for the first tab and matches
    ''' none of the service names in ChangeStartType.
    ''' </summary>
    Private Enum tsTypeApp
        tsMonitorNone = 0
        tsMonitorEvent = 1
        tsInterceptor = 2
        tsDramelia = 3
        tsServiceBus = 4
    End Enum


#Region "Types"

    ''' <summary>
    ''' The fields follow the members of the Win32 QUERY_SERVICE_CONFIG record: service type, start
    ''' type, error control, binary path, load order group, tag, dependencies, account name and
    ''' display name.
    ''' </summary>
    Public Structure ServiceInfo
        ' Variables to store service state output variables.
        Public serviceType As Integer
        Public startType As Integer
        Public errorControl As Integer
        Public binaryPathName As String
        Public loadOrderGroup As String
        Public tagID As Integer
        Public dependencies As String
        Public startName As String
        Public displayName As String
    End Structure

#End Region

#End Region

    ''' <summary>
    ''' Opens the SCM with full access, locks the service database, opens the service chosen by the
    ''' form's App field, and then rewrites its type and start type with SType. For example, SType =
    ''' StartType.Manuale (3) sets demand start. Each failure path releases only the handles
    ''' acquired so far, then throws. The outer Catch replaces every exception with one generic
    ''' message, so callers never see which step failed.
    ''' </summary>
    Public Sub ChangeStartType(ByVal SType As Integer, ByVal AppType As Integer)

        Dim hSCManager As Integer
        Dim hService As Integer
        Dim lockManager As Integer
        Dim actions(2) As SC_ACTION
        Dim result As Boolean
        Dim unlockRes As Boolean = False
        Dim CloseServRes As Boolean = False
        Dim delayState As SERVICE_FAILURE_ACTIONS
        Dim actionsPtr As IntPtr = New IntPtr
        Try


            ' Handles are held as Integer, so any value below 1, including 0, counts as a failure.
            hSCManager = OpenSCManager(Nothing, Nothing, ServiceControlManagerType.SC_MANAGER_ALL_ACCESS)
            If hSCManager < 1 Then
                Throw New Exception("Impossibile aprire il sevice manager.")
            Else

                'Blocco del db dei servizi

                lockManager = LockServiceDatabase(hSCManager)
                ' If the lock fails, the SCM handle is closed before throwing, because the caller
                ' never gets a chance to close it.
                If lockManager < 1 Then
                    result = CloseServiceHandle(hSCManager)
                    Throw New Exception("Impossibile effettuere un lock sul Services Manager database.")
                End If
                ' When App is tsMonitorNone, no branch runs and hService keeps its default 0. The
                ' check below then unlocks the database and throws.
                If App = tsTypeApp.tsMonitorEvent Then
                    hService = OpenService(hSCManager, "JalvotroMonitorEventService", ACCESS_TYPE.SERVICE_ALL_ACCESS)
                ElseIf App = tsTypeApp.tsInterceptor Then
                    hService = OpenService(hSCManager, "InterceptorEventService", ACCESS_TYPE.SERVICE_ALL_ACCESS)
                ElseIf App = tsTypeApp.tsDramelia Then
                    hService = OpenService(hSCManager, "DrameliaService", ACCESS_TYPE.SERVICE_ALL_ACCESS)
                ElseIf App = tsTypeApp.tsServiceBus Then
                    hService = OpenService(hSCManager, "JalvotroServiceBusService", ACCESS_TYPE.SERVICE_ALL_ACCESS)
                End If


                If hService < 1 Then
                    unlockRes = UnlockServiceDatabase(lockManager)
                    result = CloseServiceHandle(hSCManager)
                    Throw New Exception("Impossibile modificare il servizio")
                Else

                    ' Own-process (0x10) plus interactive (0x100) gives 0x110. Adding the values
                    ' works because the two flags share no bits. Error control is left unchanged.
                    result = ChangeServiceConfig(hService, ServiceType.SERVICE_WIN32_OWN_PROCESS + ServiceType.SERVICE_INTERACTIVE_PROCESS, SType, ServiceErrorControl.SERVICEERRORCONTROL_NO_CHANGE, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                    If Not result Then
                        CloseServRes = CloseServiceHandle(hService)
                        unlockRes = UnlockServiceDatabase(lockManager)
                        result = CloseServiceHandle(hSCManager)
                        Throw New Exception("Impossibile modificare le impostazioni del servizio.")
                    Else


                        delayState.cActions = actions.Length
                        actionsPtr = Marshal.AllocHGlobal(Marshal.SizeOf(GetType(SC_ACTION)) * 3)
                        delayState.lpsaActions = actionsPtr.ToInt32()
                        Marshal.FreeHGlobal(actionsPtr)

                    End If
                    'rilascio del lock

                    If hService > 0 Then
                        CloseServRes = CloseServiceHandle(hService)
                    End If
                    unlockRes = UnlockServiceDatabase(lockManager)
                    If hSCManager > 0 Then
                        result = CloseServiceHandle(hSCManager)
                    End If
                End If
            End If
        Catch Excp As Exception
            Throw New Exception("Errore nella modifica sel tipo di avvio del servizio")
        End Try
    End Sub
    ''' <summary>
    ''' Reads a service's configuration with the usual two-call pattern: a size probe, then a real
    ''' query into a buffer of that size. Only dwStartType is returned, for example 2 for automatic.
    ''' On every failure a message box is shown and 0 is returned. Access value 1 is
    ''' SC_MANAGER_CONNECT, which is enough for a read-only lookup.
    ''' </summary>
    Public Function GetServiceStartType(ByVal sServiceName As String) As Integer
        Dim startTypeValue As Integer = 0
        Dim pcbBytesNeeded As IntPtr

        Dim bytesNeeded As Integer
        Dim bOk As Boolean
        Dim hSCM As IntPtr
        Dim hService As IntPtr
        Dim SCM_ACCESS As Integer = 1

        Try
            Dim qsc As New modAPI.QUERY_SERVICE_CONFIG
            Dim scInfo As ServiceInfo


            hSCM = modAPI.OpenSCManager(Nothing, Nothing, SCM_ACCESS)
            If hSCM.Equals(IntPtr.Zero) Then
                MsgBox("OpenSCManager() failed with error " & Marshal.GetLastWin32Error(), MsgBoxStyle.Exclamation, "Error")
                Exit Try
            End If

            hService = modAPI.OpenService(hSCM, sServiceName, modAPI.ACCESS_TYPE.SERVICE_READ_ACCESS)
            If hService.Equals(IntPtr.Zero) Then
                MsgBox("OpenService(" & hSCM.ToString & "," & sServiceName & "," & 1 & ") failed with error " & Marshal.GetLastWin32Error(), MsgBoxStyle.Exclamation, "Error")
                MsgBox(String.Format("LastDllError code={0}", Err().LastDllError), MsgBoxStyle.Exclamation, "Error")
                Exit Try
            End If

            ' The first call passes a zero pointer and size 0, so it is expected to fail with 122
            ' (ERROR_INSUFFICIENT_BUFFER) and write the required size into bytesNeeded.
            ' bytesNeeded serves as both the buffer size in and the needed size out.
            bOk = modAPI.QueryServiceConfig(hService, pcbBytesNeeded, bytesNeeded, bytesNeeded)
            If bOk = False Then
                ' Any error other than 122 means the service cannot be queried at all, so the
                ' method stops here.
                If Marshal.GetLastWin32Error <> 122 Then
                    MsgBox("1QueryServiceConfig() failed with error " & Marshal.GetLastWin32Error(), MsgBoxStyle.Exclamation, "Error")
                    Exit Try
                End If
            End If


            ' The buffer is allocated to exactly the size reported by the probe, and the second
            ' call fills it.
            pcbBytesNeeded = Marshal.AllocHGlobal(bytesNeeded)
            bOk = modAPI.QueryServiceConfig(hService, pcbBytesNeeded, bytesNeeded, bytesNeeded)
            If bOk = False Then
                MsgBox("2QueryServiceConfig() failed with error " & Marshal.GetLastWin32Error(), MsgBoxStyle.Exclamation, "Error")
                Exit Try
            End If


            ' The string members of the record point into this same unmanaged buffer. Only the
            ' integer dwStartType is copied out before the buffer is freed in Finally.
            qsc = Marshal.PtrToStructure(pcbBytesNeeded, GetType(modAPI.QUERY_SERVICE_CONFIG))

            startTypeValue = qsc.dwStartType


        Catch ex As Exception
            ' Every exception is treated as missing administrator rights. The user is warned, and
            ' startTypeValue stays 0.
            MessageBox.Show("Il programma necessita di privilegi amministrativi, uscire e rieseguire l'applicazione come Amministratore", "Attenzone", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)

        Finally
            ' Finally also runs after each Exit Try, so the handles are closed and the buffer is
            ' released on every path.
            modAPI.CloseServiceHandle(hSCM)
            modAPI.CloseServiceHandle(hService)
            If Not pcbBytesNeeded.Equals(0) Then
                Marshal.FreeHGlobal(pcbBytesNeeded)
            End If

        End Try
        Return startTypeValue

    End Function
#Region "TabControl"

    Private Sub bntInterceptor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bntInterceptor.Click

    End Sub

    ''' <summary>
    ''' The handler is wired to both Click and SelectedIndexChanged, so one mouse tab change can run
    ''' it twice. App ends with the same value either way.
    ''' </summary>
    Private Sub TabControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Click, TabControl1.SelectedIndexChanged
        ' Tab order and enum order differ: tab 2 is Dramelia and tab 3 is Interceptor.
        Select Case TabControl1.SelectedIndex
            Case 0
                Me.App = tsTypeApp.tsMonitorNone
            Case 1
                Me.App = tsTypeApp.tsMonitorEvent
            Case 2
                Me.App = tsTypeApp.tsDramelia
            Case 3
                Me.App = tsTypeApp.tsInterceptor
            Case 4
                Me.App = tsTypeApp.tsServiceBus
        End Select

        ' Both refresh calls run after App is set, so they work from the newly selected service.
        refreshServiceControl()
        SetNavigatorBtn()

    End Sub

    Private Sub bntInterceptor_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bntInterceptor.MouseUp
        If e.Button = MouseButtons.Left Then
            ' A left click on the button opens mnuConfigura at the cursor position, relative to
            ' the button.
            mnuConfigura.Show(bntInterceptor, New Point(e.X, e.Y))
        End If
    End Sub

    ''' <summary>
    ''' If reading the Interceptor XML failed earlier, the user may restore a saved configuration
    ''' instead of editing. Otherwise the service is stopped while the modal configuration dialog is
    ''' open, then restarted only if it was running before. Settings are reloaded in both branches.
    ''' </summary>
    Private Sub modConf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles modConf.Click

        Dim bolMyIntStatus As Boolean = False
        If (bolErrLetturaXMLConfInt = True) Then
            If (MsgBox("Errore lettura file configurazione. Ripristinare configurazione precedentemente salvata?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes) Then
                Dim fCnR As New frmRestoreConf
                fCnR.ShowDialog()
                refreshServiceControl()
            End If
        Else
            ' ServiceController caches Status, so Refresh is needed to read the current state
            ' before deciding whether to restart later.
            serviceInt.Refresh()
            If (serviceInt.Status = ServiceProcess.ServiceControllerStatus.Running) Then
                bolMyIntStatus = True
            Else
                bolMyIntStatus = False
            End If


            StopServiceInt()

            writeLogInterceptor("Modifica impostazioni")

            Dim f As New frmConfigurazione

            f.ShowDialog()

            If (bolMyIntStatus = True) Then
                StartServiceInt()
            End If

        End If
        loadInterceptorSettings()
    End Sub
    ''' <summary>
    ''' Copies InterceptorConfig.xml and Connessioni.xml from a chosen folder into the relative
    ''' folder Interceptor\, overwriting existing files. The target is resolved against the current
    ''' working directory. Finding either file counts as success. For example, if only
    ''' Connessioni.xml is present, one copy is made, the success message appears and the settings
    ''' are reloaded.
    ''' </summary>
    Private Sub recConf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles recConf.Click
        Dim mypath As String
        Dim filesPath As String
        Dim Dest_Folder As Object
        Dim xmlFile As Boolean = False
        mypath = System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
        filesPath = mypath & "\SolraDex\SolraDex Interceptor"
        Dest_Folder = "Interceptor\"
        ' The dialog starts in the default install folder only when that folder exists. Otherwise
        ' it keeps its previous path.
        If System.IO.Directory.Exists(filesPath) Then
            Me.FolderBrowserDialog1.SelectedPath = filesPath
        End If

        Dim dr As DialogResult = Me.FolderBrowserDialog1.ShowDialog()
        If dr = DialogResult.OK Then
            If File.Exists(FolderBrowserDialog1.SelectedPath & "\InterceptorConfig.xml") Then
                My.Computer.FileSystem.CopyFile(FolderBrowserDialog1.SelectedPath & "\InterceptorConfig.xml", Dest_Folder & "InterceptorConfig.xml", True)
                xmlFile = True
            End If
            If System.IO.File.Exists(FolderBrowserDialog1.SelectedPath & "\Connessioni.xml") Then
                My.Computer.FileSystem.CopyFile(FolderBrowserDialog1.SelectedPath & "\Connessioni.xml", Dest_Folder & "Connessioni.xml", True)
                xmlFile = True
            End If
            If xmlFile Then
                MsgBox("Operazione completata con successo!", MsgBoxStyle.Information)
                loadInterceptorSettings()
            Else
                MsgBox("Files di configurazione non presenti nel percorso specificato!", MsgBoxStyle.Critical)
            End If

        End If
    End Sub

#End Region

#Region "ServiceBus"

#End Region

#Region "Tecnology Provider"

    Private Sub cbxTPAbilitaNotifiche_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxTPAbilitaNotifiche.CheckedChanged
        ' The URL box and the test group are usable only while notifications are enabled.
        txtTPUrlEndPoint.Enabled = cbxTPAbilitaNotifiche.Checked
        gbxTest.Enabled = cbxTPAbilitaNotifiche.Checked
    End Sub

    ''' <summary>
    ''' Sends a test message, with ID -1 and a single recipient from the text box, to the endpoint
    ''' typed in the form. The result shape turns green on IsOk and red on a failed reply or an
    ''' exception. A failed reply shows the error dump, and an exception shows its message and stack
    ''' trace.
    ''' </summary>
    Private Sub btnTestDoTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestDoTest.Click
        Dim msg As New MessageDTO()
        msg.ID = -1
        msg.Oggetto = txtTestOggetto.Text.Trim()
        msg.Destinatari.Add(txtTestDest.Text.Trim())
        msg.Corpo = txtTestCorpo.Text.Trim()
        Dim ws As New WsTpOperations(txtTPUrlEndPoint.Text.Trim(), String.Empty)
        Try
            Dim reply As ReplyDescriptor = ws.NotifyToPortal(msg)
            If reply.IsOk Then
                txtTestReply.Text = reply.Reply
                ovlTestShape.BackColor = Color.GreenYellow
            Else
                txtTestReply.Text = dumpReply(reply)
                ovlTestShape.BackColor = Color.Red
            End If
            ovlTestShape.Refresh()
        Catch ex As Exception
            ovlTestShape.BackColor = Color.Red
            txtTestReply.Text = String.Format("severe exception: {0} - {1}", ex.Message, ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Writes two lines per error: the reply text, then the code, description and exception details
    ''' indented. The reply text therefore repeats once per error. If Errors is Nothing, the result
    ''' is an empty string.
    ''' </summary>
    Private Function dumpReply(ByRef reply As ReplyDescriptor) As String
        Dim Err() As ErrorDescriptor = reply.Errors

        Dim report As New System.Text.StringBuilder()
        If Err IsNot Nothing Then
            For Each e As ErrorDescriptor In Err
                report.AppendFormat("REPLY={0}", reply.Reply)
                report.AppendLine()
                report.AppendFormat("    Code={0} Description={1} ExMessage={2} ExStack={3}", e.Code, e.Description, e.Exception.Message, e.Exception.StackTrace)
                report.AppendLine()
            Next
        End If

        Return report.ToString()
    End Function

#End Region


#Region "Log"

    ''' <summary>
    ''' Starts the picker at the current text, and on OK stores the chosen folder with a trailing
    ''' backslash. The next two pickers follow the same pattern.
    ''' </summary>
    Private Sub btnOpenFileDialog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpenFileDialog.Click
        FolderBrowserDialog1.SelectedPath = txbFilelog.Text
        Dim dr As DialogResult = Me.FolderBrowserDialog1.ShowDialog()
        If dr = DialogResult.OK Then
            txbFilelog.Text = FolderBrowserDialog1.SelectedPath & "\"
        End If
    End Sub

    Private Sub btnOpenFileDialogDramelia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenFileDialogDramelia.Click
        FolderBrowserDialog1.SelectedPath = txtLogDramelia.Text
        Dim dr As DialogResult = Me.FolderBrowserDialog1.ShowDialog()
        If dr = DialogResult.OK Then
            txtLogDramelia.Text = FolderBrowserDialog1.SelectedPath & "\"
        End If
    End Sub
#End Region

#Region "SmartButler"
    ''' <summary>
    ''' Requires a server and a database name. Two connection strings are built, and the connection
    ''' is tested with the plain one. On success, or when the user chooses to keep a failed entry,
    ''' the text "server &gt; database" goes into SBList and the encrypted string goes into
    ''' sbDatabaseList. Both are appended, so they share an index. For example, server srv1 and
    ''' database db1 show as "srv1 &gt; db1".
    ''' </summary>
    Private Sub SBAddBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SBAddBtn.Click

        If (Me.SBDatabaseTxt.Text <> "" And Me.SBServerTxt.Text <> "") Then
            Dim sbSpecs, sbSpecsEncrypted As String
            sbSpecs = ""
            sbSpecsEncrypted = ""
            ' The plain-password string is used only for the connection test. The encrypted
            ' one, which also carries UserJalvotro and PwdJalvotro, is what gets kept in the list.
            sbSpecs = "Data Source=" & SBServerTxt.Text & ";Initial Catalog=" & SBDatabaseTxt.Text & ";Uid=" & SBUserTxt.Text & ";Pwd=" & SBPasswordTxt.Text

            sbSpecsEncrypted = "Data Source=" & SBServerTxt.Text & ";Initial Catalog=" & SBDatabaseTxt.Text & ";Uid=" & SBUserTxt.Text & ";Pwd=" & crypt.EncryptData(SBPasswordTxt.Text) & ";UserJalvotro=" & SBUserJalvotroTxt.Text & ";PwdJalvotro=" & crypt.EncryptData(SBPasswordJalvotroTxt.Text)

            Try
                DbHelper.ConnectionString = sbSpecs
                DbHelper.TestDb()
                SBList.Items.Add(SBServerTxt.Text & " > " & SBDatabaseTxt.Text)
                sbDatabaseList.Add(sbSpecsEncrypted)
                ' Only the per-database fields are cleared. Server, user and password stay filled
                ' for the next entry.
                SBDatabaseTxt.Text = ""
                SBUserJalvotroTxt.Text = ""
                SBPasswordJalvotroTxt.Text = ""
            Catch ex As Exception
                Dim answer = MessageBox.Show("Impossibile collegarsi al database '" & SBDatabaseTxt.Text & "' procedere comunque con l'inserimento?", "Avviso", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                writeErrorLog("Errore nel test di  connessione al database " + vbLf + ex.Message)
                If answer = DialogResult.Yes Then
                    SBList.Items.Add(SBServerTxt.Text & " > " & SBDatabaseTxt.Text)
                    sbDatabaseList.Add(sbSpecsEncrypted)
                    ' On a kept failed entry only the database name is cleared, so the Jalvotro
                    ' fields still hold their values.
                    SBDatabaseTxt.Text = ""
                End If
            End Try

        Else
            MessageBox.Show("Inserire il nome di un database e di un server prima di aggiungerlo alla lista ", "Avviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Only the first selected entry is removed.
    ''' </summary>
    Private Sub SBRemoveBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SBRemoveBtn.Click
        If SBList.Items.Count > 0 AndAlso SBList.SelectedItems.Count > 0 Then
            ''Remove Database Name and its settings from list
            sbDatabaseList.RemoveAt(SBList.SelectedIndices(0))
            ' sbDatabaseList is updated first, while SelectedIndices(0) still names the row.
            ' Removing the SBList item first would change or clear the selection before the second
            ' removal.
            SBList.Items.RemoveAt(SBList.SelectedIndices(0))

        Else
            MessageBox.Show("Selezionare almeno un database per rimuoverlo dalla lista ", "Avviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub SBHelpBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SBHelpBtn.Click
        ' Tests the stored connection of the first selected entry, decrypting the database
        ' password first.
        If (SBList.Items.Count > 0 AndAlso SBList.SelectedIndices.Count > 0 AndAlso sbDatabaseList(SBList.SelectedIndices(0)) <> "") Then
            Dim dbName As String = sbDatabaseList(SBList.SelectedIndices(0))
            ' For "Data Source=s;Initial Catalog=db1;Uid=u;Pwd=x", the first cut gives "Initial
            ' Catalog=db1;Uid=u;Pwd=x". The second cut gives "Initial Catalog=db1", and splitting
            ' on "=" gives db1 for the messages.
            dbName = dbName.Substring(dbName.IndexOf("Initial Catalog="))
            dbName = dbName.Substring(0, dbName.IndexOf(";")).Split("=")(1)
            Try
                Dim sbconnstr = CStr(sbDatabaseList(SBList.SelectedIndices(0)))
                ' The Jalvotro credentials are cut off so that only the four database fields
                ' reach DbHelper.
                If sbconnstr.IndexOf(";UserJalvotro=") > -1 Then
                    sbconnstr = sbconnstr.Substring(0, sbconnstr.IndexOf(";UserJalvotro="))
                End If

                ' This relies on the field order written by SBAddBtn_Click: the fourth field,
                ' index 3, is "Pwd=…", and Substring(4) drops the "Pwd=" prefix to leave the
                ' encrypted text.
                Dim pwdString As String = sbconnstr.Split(";"c)(3).Substring(4)
                Dim pwd As Object = crypt.DecryptData(pwdString)
                ' If decryption gives an empty result, the encrypted text stays in the string and
                ' is sent as the password.
                If pwd <> "" Then
                    sbconnstr = sbconnstr.Replace(";Pwd=" & pwdString, ";Pwd=" & pwd)
                End If
                DbHelper.ConnectionString = sbconnstr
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

    Private Sub SBLogFolderBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SBLogFolderBtn.Click
        ' Same picker pattern, applied to the SmartButler log folder.
        FolderBrowserDialog1.SelectedPath = SBLogFolderTxt.Text
        Dim dr As DialogResult = Me.FolderBrowserDialog1.ShowDialog()
        If dr = DialogResult.OK Then
            SBLogFolderTxt.Text = FolderBrowserDialog1.SelectedPath & "\"
        End If
    End Sub

#End Region


    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect

    End Sub

    Private Sub chkDelFilesEventi_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDelFilesEventi.CheckedChanged
        ' The months-to-keep value is reset to 1 on every toggle, and the field can be edited only
        ' while deletion is checked.
        txtMesiToPreserveEventi.Text = 1
        txtMesiToPreserveEventi.Enabled = chkDelFilesEventi.Checked

    End Sub

End Class
