Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A server share, a client folder and the service's settings file in a temporary folder, and
''' the update server of JalvotroUpdaterService listening on a free port of 127.0.0.1.
''' </summary>
Public NotInheritable Class UpdateTestbed
    Implements IDisposable

    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "updtest" & Guid.NewGuid().ToString("N"))
    Public ReadOnly ServerPath As String
    Public ReadOnly ClientPath As String
    Public ReadOnly LogPath As String
    Public ReadOnly UpdaterPath As String
    Public ReadOnly SettingsFile As String
    Public ReadOnly Port As Integer
    Private server As Global.JalvotroUpdaterService.UpdateServer

    Public Sub New()
        ServerPath = Dir("server")
        ClientPath = Dir("client")
        LogPath = Dir("log")
        UpdaterPath = Dir("updater")
        SettingsFile = Path.Combine(Dir("service"), "JalvotroUpdaterService.exe.config")
        Port = FreePort()
        Global.Updater.ConfigHelper.WriteSetting(New Dictionary(Of String, String) From {
            {"IpClient", "127.0.0.1"}, {"PortClient", Port.ToString()},
            {"JalvotroServerPath", ServerPath}, {"JalvotroClientPath", ClientPath},
            {"LogFilePath", LogPath}, {"UpdtaterUpdatePath", UpdaterPath},
            {"LandaTiaFileIniPath", "\FRAMEWORK\EXE\landatia.ini"}, {"RegisterAll", "0"}}, SettingsFile)
    End Sub

    Private Function Dir(ByVal name As String) As String
        Dim d As String = Path.Combine(Root, name) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(d)
        Return d
    End Function

    Public Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim p As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Return p
    End Function

    ''' <summary>Writes a file of the server share, e.g. ServerFile("CONTAB/EXE/a.exe", "x").</summary>
    Public Sub ServerFile(ByVal relative As String, ByVal content As String)
        Dim f As String = Path.Combine(ServerPath, relative)
        Directory.CreateDirectory(Path.GetDirectoryName(f))
        File.WriteAllText(f, content)
    End Sub

    Public Sub StartServer()
        server = New Global.JalvotroUpdaterService.UpdateServer(SettingsFile)
        server.Start()
    End Sub

    ''' <summary>Sends a command and returns everything the server answers until it closes.</summary>
    Public Function Ask(ByVal command As String) As String
        Using client As New TcpClient()
            client.Connect("127.0.0.1", Port)
            client.ReceiveTimeout = 20000
            Dim stream = client.GetStream()
            stream.Write(Encoding.ASCII.GetBytes(command), 0, command.Length)
            Dim all As New StringBuilder()
            Dim buffer(1024) As Byte
            Dim n As Integer = stream.Read(buffer, 0, buffer.Length)
            While n > 0
                all.Append(Encoding.ASCII.GetString(buffer, 0, n))
                n = stream.Read(buffer, 0, buffer.Length)
            End While
            Return all.ToString()
        End Using
    End Function

    ''' <summary>Shows a form and pumps its messages until done returns True (20 s at most).</summary>
    Public Shared Sub ShowUntil(ByVal form As Form, ByVal done As Func(Of Boolean))
        form.Show()
        Dim limit As DateTime = DateTime.Now.AddSeconds(20)
        While Not done() AndAlso DateTime.Now < limit
            Application.DoEvents()
            Thread.Sleep(20)
        End While
    End Sub

    Public Shared Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If server IsNot Nothing Then server.Stop()
        Try
            Directory.Delete(Root, True)
        Catch
        End Try
    End Sub
End Class
