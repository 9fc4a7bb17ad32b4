' Shows a small update notice in the bottom-right corner of the screen and lets the user either
' run the update or skip it. On load it reads the updater service's config for log and client
' paths, checks the server version held by the CheckUpdate it was given, then disposes that
' object. An unreachable server hides both choices and a two-second timer closes the form and
' continues with startup. Choosing to update first matches running processes against names listed
' in the CHECKSETUP ini file and warns on any match, then hides this form and shows the updater
' dialog modally with the configured server address.
Imports System.Net.Sockets
Imports System.Text
Imports System.IO
Imports System.Threading
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices

Public Class Notify
    Private clientTcp As TcpClient
    Private netStream As NetworkStream
    Private port As Integer
    Private ipserv As String
    Private basePath As String
    Private updateV As Boolean = False
    Private strLogFile As String
    Private strLogFilePath As String
    Private strJalvotroFilePath As String
    Private strJalvotroStartup As String
    Private chk As CheckUpdate
    Private WithEvents time As System.Windows.Forms.Timer
    Private tsExeNames As List(Of String)

    ''' <summary>
    ''' Unicode declaration with the W alias, so strings are passed as UTF-16 and the API writes the
    ''' value into the StringBuilder buffer.
    ''' </summary>
    Public Declare Unicode Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringW" ( _
     ByVal lpSectionName As String, _
     ByVal lpKeyName As String, _
     ByVal lpDefault As String, _
     ByVal lpReturnedString As StringBuilder, _
     ByVal nSize As Integer, _
     ByVal lpFileName As String _
    ) As Long

    Public Sub New(check As CheckUpdate)

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        chk = check
    End Sub

    ''' <summary>
    ''' When True, linkLabel1 clicks still show the open-process warning but do not open the
    ''' updater.
    ''' </summary>
    Public Property Updating() As Boolean
        Get
            Return updateV
        End Get
        Set
            updateV = value
        End Set
    End Property
    Private Sub Notify_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Dim screen_width As Integer = Screen.PrimaryScreen.WorkingArea.Width
        Dim screen_height As Integer = Screen.PrimaryScreen.WorkingArea.Height

        Dim DiffUpdate As Boolean

        basePath = AppDomain.CurrentDomain.BaseDirectory

        ' The config string is implicitly converted to Boolean, so text like "True", "false" or a
        ' number works; other text throws out of the Load handler.
        If Not String.IsNullOrEmpty(ConfigHelper.ReadConfigFromFile(basePath & "JalvotroUpdaterService.exe.config", "DiffUpdate")) Then
            DiffUpdate = ConfigHelper.ReadConfigFromFile(basePath & "JalvotroUpdaterService.exe.config", "DiffUpdate")
        Else
            DiffUpdate = False
        End If

        If Not DiffUpdate Then
            Me.LinkLabel2.Visible = False
        End If

        strJalvotroStartup = "FRAMEWORK\EXE\Startup.exe"
        ' Places the form flush with the bottom-right corner of the primary screen's working area,
        ' which excludes the taskbar.
        Me.Left = screen_width - Me.Width
        Me.Top = screen_height - Me.Height

        ' Without the config file, strJalvotroFilePath stays Nothing, so the Startup path becomes
        ' relative to the current directory.
        If File.Exists(basePath & "JalvotroUpdaterService.exe.config") Then
            strLogFilePath = ConfigHelper.ReadConfigFromFile(basePath & "JalvotroUpdaterService.exe.config", "LogFilePath")
            strJalvotroFilePath = ConfigHelper.ReadConfigFromFile(basePath & "JalvotroUpdaterService.exe.config", "JalvotroClientPath")
        Else
            strLogFilePath = basePath
        End If

        ' The path and file name are joined with no separator, so a configured LogFilePath needs
        ' its own trailing separator. The name holds the day, month and four-digit year with no
        ' separators, giving one log file per day.
        strLogFile = strLogFilePath & "Log_" & Now.Date.ToString("ddMMyyyy") & ".txt"

        Try
            If chk.ServerVersion <> "00.00.00.00" Then
                lblVersion.Text = "Trovato aggiornamento"
            Else
                lblVersion.Text = "Attenzione server" & vbCrLf & " non raggiungibile"
                linkLabel1.Visible = False
                LinkLabel2.Visible = False
                ' Assigning a new Timer to the WithEvents field wires its Tick to
                ' CloseAfterTwoSecond, and the Nothing check avoids replacing a timer that already
                ' exists.
                If time Is Nothing Then
                    time = New System.Windows.Forms.Timer
                End If
                time.Interval = 2000
                time.Start()
            End If
        Catch ex As Exception
            lblVersion.Text = "Trovato aggiornamento"
        End Try
        ' chk is disposed once its version has been read, so later code in this form must not use
        ' it.
        If Not chk Is Nothing Then
            chk.Dispose()
        End If


    End Sub

    ''' <summary>
    ''' Runs once, on the first tick after two seconds. Stop follows Close so the timer does not
    ''' fire again, and StartJalvotro is called after the form is closed.
    ''' </summary>
    Private Sub CloseAfterTwoSecond(s As Object, e As EventArgs) Handles time.Tick

        CloseMe()
        time.Stop()
        StartJalvotro()
    End Sub

    Private Sub PictureBox2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click
        Me.Close()
    End Sub
    Private Sub linkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles linkLabel1.LinkClicked

        Dim sessioniAperte As String = ""

        ' Fills tsExeNames from CHECKSETUP. The list is left empty rather than Nothing when the
        ' file is absent, so the scan below finds no matches.
        CheckProcessi()

        If Not tsExeNames Is Nothing Then

            For Each proc As Process In Process.GetProcesses
                For Each pname As Object In tsExeNames
                    ' Names are compared case-insensitively and this process is excluded. Each
                    ' running instance is listed once, so two copies of a program appear twice in
                    ' the warning.
                    If proc.ProcessName.ToLower = pname.ToString.ToLower And Not proc.Id = Process.GetCurrentProcess.Id Then
                        sessioniAperte = sessioniAperte & " " & proc.ProcessName
                    End If
                Next
            Next
            
        End If

        If sessioniAperte <> "" Then
            Dim msgres As DialogResult = MessageBox.Show("Attenzione: sono state rilevati le seguenti sessioni aperte: " & sessioniAperte & ", è consigliabile chiuderle tutte prima di effettuare l'aggiornamento" & vbCrLf & " procedere comunque ?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            If msgres = DialogResult.No Then
                Exit Sub
            End If
        End If

        
        Try

            If Not Updating Then

                ' Marking the link visited changes its colour to show the update was started.
                linkLabel1.Links(0).Visited = True

                Connect()

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        LinkLabel2.Links(0).Visited = True

        Dim result As DialogResult = MessageBox.Show("Non è consigliato utilizzare il prodotto senza prima aver effettuato l'aggiornamento, procedere comunque ? ", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)

        If result = DialogResult.Yes Then
            ' Startup is launched only when no process named Startup is already running and the
            ' joined path exists. That path needs JalvotroClientPath to end with a separator.
            If Process.GetProcessesByName("Startup").Length = 0 AndAlso File.Exists(strJalvotroFilePath & strJalvotroStartup) Then
                Process.Start(strJalvotroFilePath & strJalvotroStartup)
            End If
            Me.Close()
        ElseIf result = DialogResult.No Then
            Me.Close()
        End If

    End Sub

    Function ReadIniValue( _
     ByVal IniFileName As String, _
     ByVal SectionName As String, _
     ByVal KeyName As String _
    ) As String

        'Returns a string from your INI file

        If Not File.Exists(IniFileName) Then
            ' A missing file returns "" before the error handler is armed.
            Return ""
        End If

        On Error GoTo ErrHndlr

        'Declare the variables
        Dim strTemp As New StringBuilder(500)
        ' The API copies at most Capacity minus one characters, so longer values come back
        ' truncated.
        Dim RtnValue As Long

        'API Calls
        RtnValue = GetPrivateProfileString( _
         SectionName, _
         KeyName, _
         "", _
         strTemp, _
         strTemp.Capacity, _
         IniFileName _
        )

        'return values
        Return Trim([strTemp].ToString)

' After logging, Exit Function returns Nothing. Callers comparing with "" treat that the same as
' an empty value, because VB compares Nothing equal to "".
ErrHndlr:
        ConfigHelper.writeErrorLog(String.Format("ReadIniValue errore IniFileName: {0} - SectionName: {1} - KeyName: {2}", IniFileName, SectionName, KeyName), Err.Description, strLogFile)
        Exit Function

    End Function

    Private Sub CheckProcessi()

        Dim stato As Boolean = True
        Dim i As Short = 0

        tsExeNames = New List(Of String)

        Dim checkProc As String
        Dim checkServ As Object = New List(Of String)

        Try
            If File.Exists(basePath & "CHECKSETUP") Then
                'controlla solo se è presente il file ini (Presenta informazioni sulla nuova versione da aggiornare)
                While stato
                    ' Keys are read in order Process0, Process1 and so on until one is empty. A
                    ' gap stops the scan, so Process0 and Process2 without Process1 yields only
                    ' Process0.
                    checkProc = ReadIniValue(basePath & "CHECKSETUP", "CheckProcessiStd", "Process" & i.ToString)
                    If checkProc <> "" Then
                        tsExeNames.Add(checkProc)
                        i += 1
                    Else
                        stato = False
                    End If
                End While
                i = 0
                stato = True
                While stato
                    ' Service names are collected the same way into checkServ, starting again from
                    ' Service0.
                    checkProc = ReadIniValue(basePath & "CHECKSETUP", "CheckServiceStd", "Service" & i.ToString)
                    If checkProc <> "" Then
                        checkServ.Add(checkProc)
                        i += 1
                    Else
                        stato = False
                    End If
                End While
            End If
        Catch ex As Exception
            ConfigHelper.writeErrorLog("Errore in CheckProcessi:", ex.Message, strLogFile)
        End Try

    End Sub
    Private Sub Connect()
        Try
            ' Both values are converted from config text. A missing or non-numeric port throws,
            ' and then both port and IP fall back to the defaults, even if one of them was read
            ' correctly.
            port = ConfigHelper.ReadConfigFromFile(basePath & "JalvotroUpdaterService.exe.config", "PortClient")
            ipserv = ConfigHelper.ReadConfigFromFile(basePath & "JalvotroUpdaterService.exe.config", "IpClient")
        Catch ex As Exception
            port = 8000
            ipserv = "127.0.0.1"
            ConfigHelper.writeErrorLog("Impossibile inizializzare ip e porta server, verranno definiti di default (ip = 127.0.0.1, porta=8000) possibili cause: " & vbCrLf, ex.Message, strLogFile)
        End Try
       
        Try
            ' ShowDialog blocks until the updater closes, and only then is this hidden form
            ' closed. If building the updater throws, this form stays visible and the error is
            ' shown.
            Dim updater As Form = New JalvotroUpdater(ipserv, port)
            Me.HideMe()
            updater.ShowDialog()
            Me.CloseMe()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    Private Sub HideMe()
        Me.Hide()
    End Sub
    Private Sub CloseMe()
        Me.Close()
    End Sub

End Class
