' When the form loads, it opens a TCP connection to port 8000 on the local machine, sends a single
' ASCII "B" and reads twice; only the second read decides the outcome. If that reply starts with
' "OK", it starts an executable from the application folder and closes the form; any other reply,
' or any exception, is shown in a message box. The Finally block closes and clears the client, so
' each call opens a new connection.
Imports System.IO.Compression
Imports System.Net.Sockets
Imports System.Text

Public Class AutoUpdater

    Private basePath As String = AppDomain.CurrentDomain.BaseDirectory
    Private clientPath As String
    Private clientTcp As TcpClient
    Private netStream As NetworkStream
    ''' <summary>
    ''' Set just before the request is sent and reset in Finally.
    ''' </summary>
    Private updating As Boolean = False
  
    Private portserv As Integer
    Private ipserv As String
    Private widthVal, heightVal As Integer


    ''' <summary>
    ''' Becomes True only when the outer Catch runs, such as when the connection fails.
    ''' </summary>
    Private err As Boolean

    Private allModule As List(Of String)

    Private intr As Boolean = False
    Private modulesNotFound As Boolean = False
    Private lastFileUpddate As String = ""

    Private clickPoint As Boolean = False
    Private first As Point
    Private strlogfile As String

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub ConnectAutoUpdate()
        Try
            ' try to reconnect
            err = False
            ' VB array bounds are inclusive, so this buffer holds 513 bytes; a longer reply is cut
            ' at that length.
            Dim readArr(512) As Byte
            Dim recv As String = ""
            Dim iStreamLen As Integer
            Dim sending() As Byte

            ' Finally sets clientTcp to Nothing, so this branch runs on every call and netStream
            ' belongs to the new client.
            If clientTcp Is Nothing Then
                clientTcp = New TcpClient
                clientTcp.Connect("127.0.0.1", 8000)
                netStream = clientTcp.GetStream
            End If

            If netStream.CanWrite And netStream.CanRead Then
                sending = System.Text.Encoding.ASCII.GetBytes("B")

                updating = True
                netStream.Write(sending, 0, sending.Length)

                Try
                    ' This result is overwritten by the next Read; a failure here is reported, but
                    ' the second read still runs.
                    iStreamLen = netStream.Read(readArr, 0, readArr.Length)
                Catch ex As Exception
                    MsgBox("Errore AutoUpdater 1: " & ex.Message, MsgBoxStyle.Critical, "Jalvotro Updater")
                End Try


                Try
                    iStreamLen = netStream.Read(readArr, 0, readArr.Length)
                    recv = Encoding.ASCII.GetString(readArr, 0, iStreamLen)

                    ' Only the bytes just read are decoded; a reply shorter than two characters
                    ' makes Substring throw, which the Catch below reports. Only the first two
                    ' characters decide.
                    If recv.Substring(0, 2) = "OK" Then
                        ' there's an update available
                        Dim updProc As Process = Process.Start(basePath & "JalvotroUpdater.exe")
                        updProc = Nothing
                        ' Finally still runs after this Return and closes the socket.
                        Me.Close()
                        Return
                    Else
                        MsgBox("Errore AutoUpdater 2: " & recv, MsgBoxStyle.Critical, "Jalvotro Updater")
                    End If
                Catch ex As Exception
                    MsgBox("Errore AutoUpdate 3: " & ex.Message, MsgBoxStyle.Critical, "Jalvotro Updater")
                End Try
            End If

        Catch ex As Exception
            err = True
            MsgBox("Errore AutoUpdater 4: " & ex.Message, MsgBoxStyle.Critical, "Jalvotro Updater")
        Finally

            clientTcp.Close()
            clientTcp = Nothing
            updating = False

        End Try

    End Sub

    ''' <summary>
    ''' Runs the update check once, when the form loads.
    ''' </summary>
    Private Sub AutoUpdater_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ConnectAutoUpdate()

    End Sub
End Class
