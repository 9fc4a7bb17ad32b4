' Runs a small updater window that, as soon as it loads, starts a background worker which opens a
' TCP connection to Ip/Port, sends "A" and reads the server's ASCII reply stream until the server
' closes it. The reply is cut into "-"-terminated messages, and each one is handed to the UI
' thread through ReportProgress. There ProgressChanged reads the first character as the message
' type and updates the progress bars, the labels and the module ListView. The fields err, intr,
' modulesNotFound and updating are shared between the worker, the UI handlers and
' RunWorkerCompleted. The report view loads a log file whose folder comes from the service's
' config file.
Imports System.Net.Sockets
Imports System.Text
Imports System.IO
Imports System.ComponentModel
Imports JalvotroUpdater.Config



Public Class JalvotroUpdater

    ''' <summary>
    ''' The config file and the fallback log folder are built by appending names directly to this
    ''' path, with no separator added.
    ''' </summary>
    Private basePath As String = System.AppDomain.CurrentDomain.BaseDirectory
    ''' <summary>
    ''' Stays Nothing until LoadLog reads it from the service config; the stop handler builds the
    ''' marker file path from it.
    ''' </summary>
    Private clientPath As String
    ''' <summary>
    ''' Created in Connect and set back to Nothing in its Finally block, so each Connect call opens
    ''' a new connection.
    ''' </summary>
    Private clientTcp As TcpClient
    Private netStream As NetworkStream

    ''' <summary>
    ''' True while Connect is exchanging data; the stop handler asks for confirmation only in that
    ''' state.
    ''' </summary>
    Private updating As Boolean = False
    Private portserv As Integer
    Private ipserv As String
    ''' <summary>
    ''' The form's size, captured in the constructor after InitializeComponent has applied the
    ''' designer layout.
    ''' </summary>
    Private widthVal As Integer
    Private heightVal As Integer

    ''' <summary>
    ''' Set by Connect on any failure. RunWorkerCompleted tests it before intr and modulesNotFound,
    ''' so it wins over both.
    ''' </summary>
    Private err As Boolean
    Private allModule As List(Of String)

    ''' <summary>
    ''' Written by the stop handler on the UI thread and read by the worker's read loop before each
    ''' message is forwarded.
    ''' </summary>
    Private intr As Boolean = False
    Private modulesNotFound As Boolean = False

    ''' <summary>
    ''' Holds the text of the last type "6" message.
    ''' </summary>
    Private lastFileUpddate As String = ""

    ''' <summary>
    ''' Connect reads Port and Ip only when it creates a connection, so later changes affect only
    ''' the next connection.
    ''' </summary>
    Public Property Port() As Integer
        Get
            Return portserv
        End Get
        Set(newVal As Integer)
            portserv = newVal
        End Set
    End Property


    Public Property Ip() As String
        Get
            Return ipserv
        End Get
        Set(newVal As String)
            ipserv = newVal
        End Set

    End Property


    Public Sub New(ByVal ipadd As String, ByVal portnum As Integer)

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        portserv = portnum
        ipserv = ipadd
        widthVal = Me.Size.Width
        heightVal = Me.Size.Height


        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().

    End Sub

    ''' <summary>
    ''' Sends message and then keeps reading until Read returns 0, which means the server closed the
    ''' connection. If the first Read throws, bytesRead stays 0, so the loop is skipped with err
    ''' set.
    ''' </summary>
    Private Sub Connect(ByVal message As String)
        Dim bytesRead As Integer
        Dim percentbyte As Decimal
        Try
            err = False
            ' In VB, Dim buffer(1024) sets the upper bound, so the array has 1025 bytes and one
            ' Read can return up to 1025.
            Dim buffer(1024) As Byte   'a 1024 byte data buffer.
            Dim answer As String = ""
            Dim rest As String = ""

            If clientTcp Is Nothing Then
                clientTcp = New TcpClient()
                clientTcp.Connect(Ip, Port)
                netStream = clientTcp.GetStream()
            End If

            If (netStream.CanWrite And netStream.CanRead) Then

                Dim sendBytes As [Byte]() = Encoding.ASCII.GetBytes(message)
                Dim command() As String
                updating = True


                netStream.Write(sendBytes, 0, sendBytes.Length)       'send our message to the server
                Try
                    bytesRead = netStream.Read(buffer, 0, buffer.Length)  'read the data
                Catch ex As Exception
                    err = True
                End Try

                Do While (bytesRead <> 0)

                    ' Each read is decoded after the unfinished message that the previous read
                    ' left.
                    answer = rest & System.Text.Encoding.ASCII.GetString(buffer, 0, bytesRead)
                    ' Encoding.ASCII decodes non-ASCII bytes as "?", and this maps them to "à". A
                    ' real "?" sent by the server becomes "à" as well.
                    answer = answer.Replace("?", "à")
                    command = answer.Split("-")
                    ' Every message ends with "-": the last fragment waits for the next read.
                    rest = command(command.Length - 1)
                    ' Every fragment except the last is a complete message.
                    For Each commandText In command.Take(command.Length - 1)

                        ' Exit Do leaves both loops, and the Finally block then closes the
                        ' connection.
                        If intr Then
                            netStream.Write(Encoding.ASCII.GetBytes("X"), 0, sendBytes.Length)
                            Exit Do
                        End If
                        ' Empty or one-character fragments, such as those from leading or doubled
                        ' "-", are skipped.
                        If commandText.Length > 1 Then
                            ' This only works because WorkerReportsProgress is set to True in the
                            ' Load handler before RunWorkerAsync.
                            Me.BackgroundWorker1.ReportProgress(CType(percentbyte, Integer), commandText)

                        End If
                    Next
                    ' The loop ends when this Read returns 0. A Read exception here goes to the
                    ' outer Catch.
                    bytesRead = netStream.Read(buffer, 0, buffer.Length) 'read the data
                Loop
            End If
        Catch except As System.Exception
            ' Every failure, including a refused connection, sets err instead of propagating, so
            ' DoWork's own Catch never sees these exceptions.
            err = True
        Finally
            ' The Finally block runs on every exit, including Exit Do, and clears updating so the
            ' stop handler no longer asks for confirmation.
            clientTcp.Close()
            clientTcp = Nothing
            updating = False
        End Try
    End Sub

    ''' <summary>
    ''' The upper-cased module name becomes the item's key. ProgressChanged looks items up by that
    ''' key, using the upper-cased name it extracts from each message.
    ''' </summary>
    Private Sub AddAllModule(ByVal list As String())
        Dim item As ListViewItem
        For Each module1 As String In list
            item = New ListViewItem()
            item.Name = module1.ToUpper
            item.Text = module1.ToUpper
            item.Font = New Font("Arial", 8, FontStyle.Regular)
            ListView1.Items.Add(item)

        Next
    End Sub
    ''' <summary>
    ''' Runs on a worker thread; "A" is the only request sent.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        Try
            Me.Connect("A")
        Catch ex As Exception
            Label2.Text = "Si sono verificati problemi con la connessione"
        End Try

    End Sub

    ''' <summary>
    ''' Format: type character, module name, then an optional ":value". Example: "2moda:40" gives
    ''' item "MODA", valore 40 and type "2". Every exception is swallowed, so a message naming a
    ''' module that is not in the list just does nothing.
    ''' </summary>
    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        Dim item As String
        Try
            Dim commmanderText As String = CType(e.UserState, String)

            'Prende il nome del modulo
            item = commmanderText.Split(":")(0).ToUpper.Substring(1)

            Dim valore As Decimal
            ' A non-numeric or missing value, as in a message without ":", becomes 0.
            If (Decimal.TryParse(commmanderText.Split(":").ElementAtOrDefault(1), valore)) Then
                valore = CType(commmanderText.Split(":")(1), Decimal)
            Else
                valore = 0
            End If


            'Legge e gestisce il tipo di messaggio
            Select Case (commmanderText.Chars(0))
                Case "0" 'Impostazione della barra di avanzamento generale
                    ' A value outside the bar's Minimum..Maximum range throws, and the outer Catch
                    ' silently drops the message.
                    Me.ProgressBar1.Value = CType(valore, Integer)
                    Me.Label2.Text = item
                Case "1" 'Messaggio d'inizio aggiornamento
                    ' Image indices used by the cases: 0 is in progress, 2 is updated, 3 is partly
                    ' updated and 1 is not found.
                    Me.ListView1.Items(item).ImageIndex = 0
                    Me.Label3.Text = "Modulo " & item & " in aggiornamento"
                    Me.Label3.Refresh()
                    Me.ListView1.Items(item).ToolTipText = "Modulo in fase di aggiornamento "
                    Me.ListView1.Items(item).Font = New Font(Me.Label3.Font, FontStyle.Bold)
                    Me.ListView1.EnsureVisible(Me.ListView1.Items(item).Index)

                Case "2" 'Modulo aggiornato
                    Me.ProgressBar2.Value = CType(valore, Integer)
                    Me.ListView1.Items(item).ImageIndex = 2
                    Me.Label3.Text = "Modulo " & item & " aggiornato"
                    Me.Label3.Refresh()
                    Me.ListView1.Items(item).ToolTipText = "Modulo aggiornato"
                    Me.ListView1.Items(item).Font = New Font(Me.Label3.Font, FontStyle.Regular)
                    Me.ListView1.Refresh()

                Case "3" 'Modulo aggiornato parzialmente
                    Me.ProgressBar1.Value = CType(valore, Integer)
                    Me.Label2.Text = item
                    ' IndexOfKey returns -1 for an unknown key. Indexing with -1 throws, and the
                    ' outer Catch absorbs it.
                    Me.ListView1.Items(Me.ListView1.Items.IndexOfKey(item)).ToolTipText = "Il modulo  ha riscontrato degli errori durante l'aggiornamento, consultare il report"
                    Me.ListView1.Items(item).ImageIndex = 3

                Case "4" 'Errore
                    Me.ProgressBar2.Value = CType(valore, Integer)
                    Me.Label3.Text = item
                    Me.ListView1.Items(Me.ListView1.Items.IndexOfKey(item)).ToolTipText = "Modulo non trovato"
                    ' Label3.Text was just set to item, so this looks up the same key.
                    Me.ListView1.Items(Me.Label3.Text).ImageIndex = 1

                Case "5"    'Caso della creazione della lista

                    ' Example: "5A:B:C" becomes "A:B:C", which adds modules A, B and C. The list
                    ' panel overlay is hidden once the list arrives.
                    commmanderText = commmanderText.Substring(1)
                    Dim modulelist As String() = commmanderText.Split(":")
                    Me.AddAllModule(modulelist)
                    Me.Panel3.Visible = False

                Case "6" ' Data ultimo aggiornamento

                    commmanderText = commmanderText.Substring(1)
                    lastFileUpddate = commmanderText

                Case "7" ' Cartella non trovata

                    ' The error image stays on Panel3, and the flag changes the final status
                    ' message in RunWorkerCompleted.
                    Me.Panel3.BackgroundImage = My.Resources.errorecaricamento
                    modulesNotFound = True

                Case "8" 'Cartelle dei moduli
                    Dim modulo As Object
                    Dim path As Object
                    ' item is already upper-cased, so "8exe#foo" gives modulo "EXE" and path
                    ' "FOO", shown as "Modulo FOO aggiornamento Programmi". A message without "#"
                    ' throws on index 1 and is ignored.
                    modulo = item.Split("#")(0)
                    path = item.Split("#")(1)
                    If modulo = "EXE" Then
                        Me.Label3.Text = "Modulo " & path & " aggiornamento Programmi"
                    ElseIf modulo = "RPT" Then
                        Me.Label3.Text = "Modulo " & path & " aggiornamento Report"
                    Else
                        Me.Label3.Text = "Modulo " & path & " aggiornamento Cartella " & modulo
                    End If
                Case "9"

            End Select

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork returns, checking the flags in this order: err, then
    ''' intr, then modulesNotFound. In every case the report link is shown and the stop link is
    ''' hidden.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        If err Then
            Me.Label1.Text = "Aggiornamento interrotto, il servizio potrebbe non essere avviato"
            Me.ProgressBar1.Value = 0
            Me.ProgressBar2.Value = 0
        ElseIf intr Then
            Me.ProgressBar1.Value = 0
            Me.ProgressBar2.Value = 0
            Me.Label1.Text = "Aggiornamento interrotto"
            Me.Label3.Text = ""
        ElseIf modulesNotFound Then
            Me.ProgressBar1.Value = 0
            Me.ProgressBar2.Value = 0
            Me.Label1.Text = "Errore lettura file ..\FRAMEWORK\EXE\Moduli.csv"

        Else
            Me.Label1.Text = "Aggiornamento terminato"
            Me.ProgressBar1.Value = 100
            Me.ProgressBar2.Value = 100
            Me.Label3.Text = ""
            Me.Label2.Text = ""

        End If
        Me.lblReport.Visible = True
        Me.lblStop.Visible = False
    End Sub

    ''' <summary>
    ''' Set by LoadLog; the stop handler writes its log line to this file.
    ''' </summary>
    Private strlogfile As String
    ''' <summary>
    ''' Reads the log folder and clientPath from the service config in basePath. If that file is
    ''' absent, basePath is the log folder and clientPath is left as it was. The file named by
    ''' ConfigHelper.MaxFileName for that folder is loaded as plain text if it exists, and load
    ''' errors are ignored.
    ''' </summary>
    Private Sub LoadLog()
        Dim errLogPath As String = ""
        If File.Exists(Me.basePath & "JalvotroUpdaterService.exe.config") Then
            Try
                errLogPath = ConfigHelper.ReadConfigFromFile(Me.basePath & "JalvotroUpdaterService.exe.config", "LogFilePath")
                clientPath = ConfigHelper.ReadConfigFromFile(Me.basePath & "JalvotroUpdaterService.exe.config", "JalvotroClientPath")
            Catch
            End Try
        Else
            errLogPath = Me.basePath
        End If


        strlogfile = ConfigHelper.MaxFileName(errLogPath)

        If File.Exists(strlogfile) Then
            Try
                rtxbLog.LoadFile(strlogfile, RichTextBoxStreamType.PlainText)

            Catch ex As Exception

            End Try
        End If


    End Sub

    ''' <summary>
    ''' Sospende il log visualizzandolo, viceversa nasconde il log e mostra la lista dei moduli
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub HideReport()
        ' The stop link is hidden whichever view is shown.
        Me.lblStop.Visible = False
        If Me.rtxbLog.Visible Then
            Me.rtxbLog.Visible = False
            Me.ListView1.Visible = True
            Me.lblReport.Text = ("Report")
        Else


            ' The log is reloaded each time it is shown, so it reflects the file's current
            ' contents.
            LoadLog()

            Me.rtxbLog.Visible = True
            Me.ListView1.Visible = False
            Me.lblReport.Text = ("Moduli")
            Me.Panel3.Visible = False


        End If
    End Sub
    ''' <summary>
    ''' Ritorna la versione nel formato completo “12.10.245.0” o senza revisione”12.10.245”
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FileVersion(ByVal complete As Boolean) As String

        ' The version parts come from the executing assembly's file. & turns each integer into
        ' text, so complete=False simply drops the private part.
        Dim versionInfo As System.Diagnostics.FileVersionInfo = _
           System.Diagnostics.FileVersionInfo.GetVersionInfo( _
           System.Reflection.Assembly.GetExecutingAssembly().Location)

        If complete Then
            Return versionInfo.FileMajorPart & "." & versionInfo.FileMinorPart & "." & _
  versionInfo.FileBuildPart & "." & versionInfo.FilePrivatePart
        Else
            Return versionInfo.FileMajorPart & "." & versionInfo.FileMinorPart & "." & _
              versionInfo.FileBuildPart
        End If


    End Function


    Private Sub JalvotroUpdater_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Refresh()

    End Sub
    Private Sub Riepilog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This must be set before RunWorkerAsync, otherwise ReportProgress throws in Connect.
        BackgroundWorker1.WorkerReportsProgress = True 'faccio s che  possibile notificare lo stato del task
        BackgroundWorker1.RunWorkerAsync()

        lblVerCli.Text = "Ver: " + Me.FileVersion(False)

    End Sub


    ''' <summary>
    ''' The press point, relative to the control that raised the mouse event; it is used for
    ''' dragging the window.
    ''' </summary>
    Private first As Point

    Private clickPoint As Boolean = False

    Private Sub ClientRiepilogForm_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown, Label1.MouseClick, ListView1.MouseClick
        clickPoint = True
        first = e.Location
    End Sub

    Private Sub ClientRiepilogForm_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp, ListView1.MouseUp, Label1.MouseUp
        clickPoint = False
    End Sub

    Private Sub ClientRiepilogForm_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove, ListView1.MouseMove, Label1.MouseMove
        If (clickPoint) Then

            ' The form moves by the pointer's offset from the press point. Example: press at
            ' (10,10), move to (15,12), and the form shifts 5 right and 2 down. The pointer is
            ' then back at (10,10) relative to the form, so the offset does not build up.
            Me.Location = New Point(Me.Location.X + (e.Location.X - first.X), Me.Location.Y + (e.Location.Y - first.Y))

        End If

    End Sub

    ''' <summary>
    ''' The confirmation is asked only while Connect is running. Answering Yes, or any call when no
    ''' update is running, sets intr, which the worker checks before its next message. The log is
    ''' then reloaded, the setupincorso marker under clientPath is deleted and a log line is
    ''' written.
    ''' </summary>
    Private Sub lblStop_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblStop.LinkClicked
        If updating Then
            If MessageBox.Show("Attenzione si sconsiglia l'interruzione del processo d'aggiornamento, è tuttavia possibile rieseguire l'operazione in un secondo momento, procedere comunque con l'arresto?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
                Return
            End If
        End If

        Try
            intr = True

        Catch ex As Exception
            Me.Label2.Text = "Si sono verificati problemi con l'interruzione del processo"
        End Try
        Me.Label1.Text = "Il processo d'installazione è stato interroto"
        LoadLog()
        ' clientPath was just refreshed by the LoadLog call above.
        If File.Exists(clientPath + "FRAMEWORK\EXE\setupincorso") Then
            File.Delete(clientPath + "FRAMEWORK\EXE\setupincorso")
        End If
        ' The line is written even when the marker file did not exist.
        ConfigHelper.writeLog("Eliminato file: " + clientPath + "FRAMEWORK\EXE\setupincorso", strlogfile)

    End Sub

    Private Sub lblReport_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblReport.LinkClicked
        HideReport()
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        ' The window closes only when intr is set. The stop handler leaves it unset when the user
        ' answers No during an update.
        lblStop_LinkClicked(Me, Nothing)
        If intr Then
            Me.Close()
        End If

    End Sub

    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Minimizes the window instead of closing it.
        Me.WindowState = FormWindowState.Minimized
    End Sub

End Class
