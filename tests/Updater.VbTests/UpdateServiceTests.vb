Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports Xunit

''' <summary>
''' JalvotroUpdater (029) and the AutoUpdater protocol against the update server of
''' JalvotroUpdaterService (053).
''' </summary>
Public Class UpdateServiceTests

    Private Shared Sub ServerWithTwoModules(ByVal bed As UpdateTestbed)
        bed.ServerFile("FRAMEWORK/EXE/Moduli.csv", "Framework;FRAMEWORK" & vbCrLf & "Contabilita;CONTAB" & vbCrLf)
        bed.ServerFile("FRAMEWORK/EXE/Moduli_pers.csv", "Magazzino;MAGAZ" & vbCrLf)
        bed.ServerFile("FRAMEWORK/EXE/landatia.ini", "[Setup]" & vbCrLf & "VersioneApp=05.10.00.0001" & vbCrLf)
        bed.ServerFile("CONTAB/EXE/contab.exe", "exe")
        bed.ServerFile("CONTAB/RPT/bilancio.rpt", "rpt")
    End Sub

    Private Shared Function RunUpdaterForm(ByVal port As Integer) As Form
        Dim frm As New JalvotroUpdater.JalvotroUpdater("127.0.0.1", port)
        UpdateTestbed.ShowUntil(frm, Function() UpdateTestbed.Find(Of LinkLabel)(frm, "lblReport").Visible)
        Return frm
    End Function

    <Fact>
    Public Sub UpdaterFormReceivesTheModulesOfTheServer()
        Using bed As New UpdateTestbed()
            ServerWithTwoModules(bed)
            bed.StartServer()
            Using frm As Form = RunUpdaterForm(bed.Port)
                Assert.Equal("Aggiornamento terminato", UpdateTestbed.Find(Of Label)(frm, "Label1").Text)
                Dim list = UpdateTestbed.Find(Of ListView)(frm, "ListView1")
                Assert.Equal({"FRAMEWORK", "CONTAB", "MAGAZ"}, list.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray())
                Assert.Equal(2, list.Items("CONTAB").ImageIndex)
                ' MAGAZ is listed in Moduli_pers.csv but has no folder on the server.
                Assert.Equal(1, list.Items("MAGAZ").ImageIndex)
            End Using
            Assert.Equal("rpt", File.ReadAllText(Path.Combine(bed.ClientPath, "CONTAB", "RPT", "bilancio.rpt")))
            Assert.True(File.Exists(Path.Combine(bed.ClientPath, "CONTAB", "EXE", "contab.exe")))
            Assert.False(File.Exists(Path.Combine(bed.ClientPath, "FRAMEWORK", "EXE", "setupincorso")))
            Dim log As String = File.ReadAllText(Global.Updater.ConfigHelper.MaxFileName(bed.LogPath))
            Assert.Contains("Modulo MAGAZ non trovato", log)
        End Using
    End Sub

    <Fact>
    Public Sub UpdaterFormListsAModuleListLongerThanOneRead()
        Using bed As New UpdateTestbed()
            Dim names = Enumerable.Range(1, 150).Select(Function(i) "MODULO" & i).ToArray()
            bed.ServerFile("FRAMEWORK/EXE/Moduli.csv", String.Join(vbCrLf, names.Select(Function(n) n & ";" & n)) & vbCrLf)
            bed.StartServer()
            Using frm As Form = RunUpdaterForm(bed.Port)
                Dim list = UpdateTestbed.Find(Of ListView)(frm, "ListView1")
                Assert.Equal(names, list.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub UpdaterFormListsASingleModule()
        Using bed As New UpdateTestbed()
            bed.ServerFile("FRAMEWORK/EXE/Moduli.csv", "Framework;FRAMEWORK" & vbCrLf)
            bed.StartServer()
            Using frm As Form = RunUpdaterForm(bed.Port)
                Dim list = UpdateTestbed.Find(Of ListView)(frm, "ListView1")
                Assert.Equal({"FRAMEWORK"}, list.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub RefusedConnectionGivesTheUpdaterMessage()
        Using frm As Form = RunUpdaterForm(UpdateTestbed.FreePort())
            Assert.Equal("Aggiornamento interrotto, il servizio potrebbe non essere avviato", UpdateTestbed.Find(Of Label)(frm, "Label1").Text)
        End Using
    End Sub

    <Fact>
    Public Sub ConnectionDroppedBeforeTheFirstAnswerIsNotShownAsFinished()
        Dim listener As New TcpListener(System.Net.IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, System.Net.IPEndPoint).Port
        listener.BeginAcceptSocket(Sub(ar)
                                       Dim s As Socket = listener.EndAcceptSocket(ar)
                                       s.Receive(New Byte(0) {})
                                       s.LingerState = New LingerOption(True, 0)
                                       s.Close()
                                   End Sub, Nothing)
        Try
            Using frm As Form = RunUpdaterForm(port)
                Assert.Equal("Aggiornamento interrotto, il servizio potrebbe non essere avviato", UpdateTestbed.Find(Of Label)(frm, "Label1").Text)
            End Using
        Finally
            listener.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub MissingModuleListIsReported()
        Using bed As New UpdateTestbed()
            bed.StartServer()
            Using frm As Form = RunUpdaterForm(bed.Port)
                Assert.Equal("Errore lettura file ..\FRAMEWORK\EXE\Moduli.csv", UpdateTestbed.Find(Of Label)(frm, "Label1").Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SecondUpdateCopiesOnlyChangedFilesAndKeepsTheLocalIni()
        Using bed As New UpdateTestbed()
            ServerWithTwoModules(bed)
            bed.StartServer()
            bed.Ask("A")
            Dim localIni As String = Path.Combine(bed.ClientPath, "FRAMEWORK", "EXE", "landatia.ini")
            File.WriteAllText(localIni, "[Directory]" & vbCrLf & "DirectorySource=C:\Jalvotro\" & vbCrLf)
            bed.ServerFile("CONTAB/EXE/contab.exe", "exe v2")

            Dim messages As String = bed.Ask("A")

            Assert.Contains("2CONTAB:67-", messages)
            Assert.Equal("exe v2", File.ReadAllText(Path.Combine(bed.ClientPath, "CONTAB", "EXE", "contab.exe")))
            Assert.Contains("DirectorySource=C:\Jalvotro\", File.ReadAllText(localIni))
            Dim log As String = File.ReadAllText(Global.Updater.ConfigHelper.MaxFileName(bed.LogPath))
            Assert.Contains("Modulo CONTAB aggiornato, file copiati: 1", log)
            Assert.Contains("Modulo FRAMEWORK aggiornato, file copiati: 0", log)
        End Using
    End Sub

    <Fact>
    Public Sub StopRequestEndsTheUpdate()
        Using bed As New UpdateTestbed()
            bed.ServerFile("FRAMEWORK/EXE/Moduli.csv", "Grande;GRANDE" & vbCrLf)
            For i As Integer = 1 To 400
                bed.ServerFile("GRANDE/EXE/f" & i & ".txt", New String("x"c, 2000))
            Next
            bed.StartServer()
            Dim messages As New StringBuilder()
            Using client As New TcpClient("127.0.0.1", bed.Port)
                Dim stream = client.GetStream()
                stream.ReadTimeout = 20000
                stream.Write(Encoding.ASCII.GetBytes("A"), 0, 1)
                Dim buffer(1024) As Byte
                ' "X" once the module list has come, so that the server has read "A" alone.
                Dim n As Integer = stream.Read(buffer, 0, buffer.Length)
                messages.Append(Encoding.ASCII.GetString(buffer, 0, n))
                stream.Write(Encoding.ASCII.GetBytes("X"), 0, 1)
                n = stream.Read(buffer, 0, buffer.Length)
                While n > 0
                    messages.Append(Encoding.ASCII.GetString(buffer, 0, n))
                    n = stream.Read(buffer, 0, buffer.Length)
                End While
            End Using
            ' The update ended without its last messages (module updated, update date) and said why.
            Assert.StartsWith("5GRANDE-", messages.ToString())
            Assert.DoesNotContain("2GRANDE:", messages.ToString())
            Assert.DoesNotContain("-6", messages.ToString())
            Dim log As String = File.ReadAllText(Global.Updater.ConfigHelper.MaxFileName(bed.LogPath))
            Assert.Contains("Aggiornamento interrotto dall'utente", log)
            Assert.DoesNotContain("Aggiornamento terminato", log)
            Dim copied As String = Path.Combine(bed.ClientPath, "GRANDE", "EXE")
            Assert.True(Not Directory.Exists(copied) OrElse Directory.GetFiles(copied).Length < 400)
            Assert.False(File.Exists(Path.Combine(bed.ClientPath, "FRAMEWORK", "EXE", "setupincorso")))
        End Using
    End Sub

    <Fact>
    Public Sub StopBeforeTheReportIsOpenedDeletesTheMarkerOfTheClient()
        Using bed As New UpdateTestbed()
            Dim marker As String = bed.ClientPath & "FRAMEWORK\EXE\setupincorso"
            Directory.CreateDirectory(Path.Combine(bed.ClientPath, "FRAMEWORK", "EXE"))
            File.WriteAllText(marker, "")
            Using frm As New JalvotroUpdater.JalvotroUpdater("127.0.0.1", bed.Port)
                ' The service's settings file beside the updater, as in its install folder.
                GetType(JalvotroUpdater.JalvotroUpdater).GetField("basePath", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(frm, Path.GetDirectoryName(bed.SettingsFile) & Path.DirectorySeparatorChar)
                GetType(JalvotroUpdater.JalvotroUpdater).GetMethod("lblStop_LinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {frm, Nothing})
            End Using
            Assert.False(File.Exists(marker))
            Assert.Contains("Eliminato file: " & marker, File.ReadAllText(Global.Updater.ConfigHelper.MaxFileName(bed.LogPath)))
        End Using
    End Sub

    ''' <summary>AutoUpdater (011) sends "B" and reads two answers; "OK" starts the new updater.</summary>
    <Fact>
    Public Sub AutoUpdaterRequestCopiesTheNewUpdater()
        Using bed As New UpdateTestbed()
            File.WriteAllText(Path.Combine(bed.UpdaterPath, "JalvotroUpdater.exe"), "new updater")
            bed.StartServer()
            Dim answer As String = bed.Ask("B")
            Assert.EndsWith("OK", answer)
            Assert.Equal("new updater", File.ReadAllText(Path.Combine(Path.GetDirectoryName(bed.SettingsFile), "JalvotroUpdater.exe")))
        End Using
    End Sub

    <Fact>
    Public Sub AutoUpdaterRequestWithoutTheNewUpdaterIsAnError()
        Using bed As New UpdateTestbed()
            bed.StartServer()
            Dim answer As String = bed.Ask("B")
            Assert.Contains("Errore aggiornamento Jalvotro Updater", answer)
            Assert.DoesNotContain("OK", answer)
        End Using
    End Sub

End Class
